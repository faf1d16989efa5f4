Imports System.Threading
Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class GnssTests
        Implements IDisposable

        ''' <summary>NorbeTia.GNSS's program folder before the test set it to GEO mobile's.</summary>
        Private _GNSS_Programmpfad As Object, _GNSS_Programmpfad_gesetzt As Boolean

        Public Sub Dispose() Implements IDisposable.Dispose
            If _GNSS_Programmpfad_gesetzt Then GetType(Global.NorbeTia.GNSS.Globale_Objekte).GetField("_ProgrammPfad_CACHE", Geo.BF).SetValue(Nothing, _GNSS_Programmpfad)
        End Sub

        ''' <summary>NMEA epochs (GGA, GSA, GST, GGQ) one second apart, as gps.txt for the replay
        ''' receiver; the latitude alternates between 51° 31,01528235' and the second one (by default
        ''' 31,01529235', 1,9 cm north), the GST gives the standard deviations of latitude and
        ''' longitude.</summary>
        Private Shared Function NMEA_Epochen(Sigma_Breite As String, Sigma_Länge As String, Optional Breite_2 As String = "5131.01529235") As String()
            Dim Zeilen As New List(Of String)
            For i = 0 To 39
                Dim Zeit = New Date(2026, 1, 1, 10, 15, 0).AddSeconds(i).ToString("HHmmss") & ".00"
                Dim Breite = If(i Mod 2 = 0, "5131.01528235", Breite_2)
                Zeilen.Add(Satz("GPGGA," & Zeit & "," & Breite & ",N,00619.17325657,E,4,08,0.9,24.809,M,47.392,M,1.0,0012"))
                Zeilen.Add(Satz("GNGSA,A,3,05,07,13,20,30,66,67,75,,,,,1.8,0.9,1.6"))
                Zeilen.Add(Satz("GPGST," & Zeit & ",0.5," & Sigma_Breite & "," & Sigma_Länge & ",45.0," & Sigma_Breite & "," & Sigma_Länge & ",0.020"))
                Zeilen.Add(Satz("GNGGQ," & Zeit & ",010126," & Breite & ",N,00619.17325657,E,3,08,0.012,24.809,M"))
            Next
            Return Zeilen.ToArray
        End Function

        ''' <summary>"$" & sentence & "*" & checksum (XOR of its characters).</summary>
        Private Shared Function Satz(Inhalt As String) As String
            Dim Prüfsumme As Integer
            For Each c In Inhalt
                Prüfsumme = Prüfsumme Xor AscW(c)
            Next
            Return "$" & Inhalt & "*" & Prüfsumme.ToString("X2")
        End Function

        ''' <summary>A project in ETRS89/UTM zone 32 with the replay receiver ("Antennendummy
        ''' (Datei)"), both chosen in the settings as the menu opens them.</summary>
        Private Sub Einrichten(Projekt As String, NMEA As String())
            Geo.Projekt_anlegen(Projekt)
            Globale_Objekte.Lizenz.Modul_GPS_Erfassung = Softlock.Lizenz.eModulstatus.Vollversion
            ' The receiver reads gps.txt from NorbeTia.GNSS's program folder: here GEO mobile's.
            Dim Programm = Path.Combine(Geo.Ordner, "Programm")
            Dim Feld = GetType(Global.NorbeTia.GNSS.Globale_Objekte).GetField("_ProgrammPfad_CACHE", Geo.BF)
            _GNSS_Programmpfad = Feld.GetValue(Nothing)
            _GNSS_Programmpfad_gesetzt = True
            Feld.SetValue(Nothing, Programm)
            File.WriteAllLines(Path.Combine(Programm, "gps.txt"), NMEA)
            Geo.UI(Sub()
                       Geo.Bei(Of frmParameter)(Sub(f)
                                                    Wählen(f, "cmbLST", "489", "cmbLST_Changed")
                                                    Wählen(f, "cmbGNSS_Antenne", "Antennendummy (Datei)", "cmbGNSS_Antenne_Changed")
                                                    Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                End Sub)
                       Geo.Menü(1, 3)
                   End Sub)
        End Sub

        Private Shared Sub Wählen(Form As Object, Feld As String, Eintrag As String, Handler As String)
            Dim Liste = Geo.Element(Of Object)(Form, Feld)
            For i = 0 To Liste.Items.Length - 1
                If Liste.Items(i).ToString = Eintrag Then Liste.SelectedIndex = i
            Next
            Geo.Rufe(Form, Handler, Liste, New Renvaren.Controls.DetailView.ItemEventArgs)
        End Sub

        ''' <summary>Lets the screen's timer run until the condition holds (at most 20 s).</summary>
        Private Shared Sub Warten(Bedingung As Func(Of Boolean))
            Dim Uhr = Stopwatch.StartNew
            Do Until Bedingung() OrElse Uhr.ElapsedMilliseconds > 20000
                Application.DoEvents()
                Thread.Sleep(20)
            Loop
        End Sub

        ''' <summary>On the GNSS screen as the menu opens it: connect the receiver, measure point 100
        ''' (antenna height 1,5 m) until the screen stops by itself after 15 epochs, add it, and
        ''' disconnect. Returns the epochs measured.</summary>
        Private Shared Function Punkt_100_messen() As Integer
            Dim Epochen As Integer
            Geo.UI(Sub()
                       Geo.Bei(Of frmGPS_Messung)(Sub(f)
                                                      Geo.Klick(f, "cmdGPS_Antenne_verbinden_Clicked")
                                                      Warten(Function() Geo.Element(Of Boolean)(f, "_GPS_Daten_Übertragung_aktiv"))
                                                      Geo.Eingabe(f, "txtPNR_N", "100")
                                                      Geo.Element(Of Object)(f, "txtAntennenhöhe").Value = 1.5
                                                      Dim Start = Geo.Element(Of Object)(f, "cmdMessung_StartStop")
                                                      Geo.Rufe(f, "cmdMessung_StartStop_Click", Start, EventArgs.Empty)
                                                      Warten(Function() Not Geo.Element(Of Boolean)(f, "Messung_läuft"))
                                                      Epochen = Geo.Element(Of Object)(f, "_Messung_GGA").Count
                                                      Geo.Rufe(f, "cmdHinzu_Click", Nothing, EventArgs.Empty)
                                                      Geo.Klick(f, "cmdGPS_Antenne_verbinden_Clicked")
                                                  End Sub)
                       Geo.Menü(0, 3)
                   End Sub)
            Return Epochen
        End Function

        ''' <summary>G9, G30: on a new project with the default settings (no receiver) the GNSS tile's
        ''' screen closes without an exception or error box, also when the close comes while its Load
        ''' still runs (its first DoEvents takes the close queued before the tap), and the menu is
        ''' back.</summary>
        <Fact>
        Public Sub Schließen_auf_neuem_Projekt_ohne_Empfänger()
            Geo.Projekt_anlegen("G9Neu")
            Dim Bildschirm As frmGPS_Messung = Nothing
            Geo.UI(Sub()
                       Globale_Objekte.myfrmMain.BeginInvoke(New MethodInvoker(Sub()
                                                                                   Bildschirm = Globale_Objekte.myfrmGPSMessung
                                                                                   Bildschirm.Close()
                                                                               End Sub))
                       Geo.Menü(0, 3)
                   End Sub)
            Assert.Empty(Geo.Meldungen)
            Assert.False(Bildschirm.Visible)
        End Sub

        ''' <summary>G9: point 100 measured through the GNSS screen with the replay receiver is
        ''' stored in the project's ETRS89/UTM 32 at the mean of its 15 epochs (E 32314027,081,
        ''' N 5710717,429 for 51° 31,015287' N 6° 19,173257' E), at the ellipsoidal height 72,201 m
        ''' less the antenna, and its step keeps the quality from the GST (KQ 2D √(0,009² + 0,012²)).</summary>
        <Fact>
        Public Sub Punkt_messen_und_speichern()
            Einrichten("G9", NMEA_Epochen("0.009", "0.012"))
            Dim Epochen = Punkt_100_messen()
            Dim P = Funktionen.Ermittle_Punkt_zu_PNR("100", -1)
            Assert.True(P IsNot Nothing, "Epochen " & Epochen & ": " & String.Join(" | ", Geo.Meldungen))
            Assert.Equal("489", P.Lagen(0).Lagestatus)
            Assert.Equal(32314027.081, P.Lagen(0).Y, 3)
            ' The epochs lie at N 5710717,420 and 5710717,438.
            Assert.InRange(P.Lagen(0).X, 5710717.428, 5710717.431)
            Assert.Equal(70.701, P.Höhen(0).cs, 3)
            Dim Schritt = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte_zu_PNR("100").Single
            Assert.Equal(15, Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_Anzahl_der_Epochen))
            Assert.Equal(0.015, Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.GPS_KQ_2D), 3)
        End Sub

        ''' <summary>G9's quality limit: epochs with KQ 0,050 m (GST 0,03 / 0,04) exceed the project's
        ''' 0,030 m; the screen asks, the measurement is discarded, and adding the point is refused.</summary>
        <Fact>
        Public Sub KQ_über_dem_Grenzwert_wird_verworfen()
            Einrichten("G9KQ", NMEA_Epochen("0.03", "0.04"))
            Geo.Antwort("Messung verwerfen?", 0)
            Punkt_100_messen()
            Assert.Contains(Geo.Meldungen, Function(m) m.StartsWith("Grenzwert für KQ wurde überschritten (KQ: 0,050 m > Grenzwert: 0,030 m)!"))
            Assert.Contains("Der aktuelle Punkt hat noch keine Messwerte!", Geo.Meldungen)
            Assert.Null(Funktionen.Ermittle_Punkt_zu_PNR("100", -1))
        End Sub

        ''' <summary>G9's stake-out (north): the target 200 lies 3 m east, 4 m north and 1 m above the
        ''' receiver's position (E 32314027,081, N 5710717,420, ellipsoidal height 72,201 m less the
        ''' antenna of 1,5 m); the stake-out page shows dQ 3,000, dL 4,000 and dZ 1,000.</summary>
        <Fact>
        Public Sub Absteckung_zeigt_Abstand_zum_Zielpunkt()
            Einrichten("G9Abst", NMEA_Epochen("0.009", "0.012", "5131.01528235"))
            Geo.Importieren("G9Abst", {"200,32314030.081,5710721.420,71.701"})
            Dim Werte As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmGPS_Messung)(Sub(f)
                                                      Geo.Klick(f, "cmdGPS_Antenne_verbinden_Clicked")
                                                      Geo.Element(Of Object)(f, "DetailView1").CurrentPageIndex = 2
                                                      Geo.Element(Of Object)(f, "txtAbsteckung_Antennenhöhe").Value = 1.5
                                                      Geo.Eingabe(f, "txtPNR_Absteckung", "200")
                                                      Dim DQ = Geo.Element(Of Object)(f, "HeaderAbsteckungDQ")
                                                      Warten(Function() CStr(DQ.Text) <> "")
                                                      Werte = String.Join(" ", {"HeaderAbsteckungDQ", "HeaderAbsteckungDL", "HeaderAbsteckungDZ"}.Select(Function(n) CStr(Geo.Element(Of Object)(f, n).Text)))
                                                      Geo.Klick(f, "cmdGPS_Antenne_verbinden_Clicked")
                                                  End Sub)
                       Geo.Menü(0, 3)
                   End Sub)
            Assert.True("3,000 4,000 1,000" = Werte, Werte & " | " & String.Join(" | ", Geo.Meldungen))
        End Sub

        ''' <summary>G9's point shift: two control points whose new positions lie 1 m towards 390 gon
        ''' and 30 gon from their old ones give the mean direction 10 gon (north), not 210 gon.</summary>
        <Fact>
        Public Sub Punktverschub_mittelt_die_Richtung_über_Norden()
            Geo.Projekt_anlegen("G9Vs")
            Dim Richtung As Double
            Geo.UI(Sub()
                       Dim LST = Funktionen.GPS.GPS_StandardLST()
                       Dim Gon = {390.0, 30.0}
                       For i = 0 To 1
                           Dim P As New Punkt
                           P.Punktnummer = CStr(21 + i)
                           P.Lagen.Clear()
                           P.Lagen.Add(New Lage With {.Lagestatus = LST, .Y = 1000, .X = 2000})
                           P.Lagen.Add(New Lage With {.Lagestatus = LST, .Y = 1000 + Math.Sin(Gon(i) * Math.PI / 200), .X = 2000 + Math.Cos(Gon(i) * Math.PI / 200), .ist_Alt_Lage = True})
                           Globale_Objekte.Punkte.Add(P)
                       Next
                       Dim dX, dY, Strecke As Double
                       Funktionen.GPS.Punktverschub("21,22", dX, dY, Strecke, Richtung)
                   End Sub)
            Assert.InRange(Richtung, 9.99, 10.01)
        End Sub

        ''' <summary>G9's height with a geoid table open (undulation 47,000 m all around the point):
        ''' the point made from the GGA epochs keeps that undulation and its height is the ellipsoidal
        ''' 72,201 m less the antenna of 1,5 m and the undulation, 23,701 m.</summary>
        <Fact>
        Public Sub Punkthöhe_wird_um_die_Geoidundulation_reduziert()
            Einrichten("G9Geoid", NMEA_Epochen("0.009", "0.012"))
            Dim Raster = Geoid_Raster()
            Dim GGA = NMEA_Epochen("0.009", "0.012").Where(Function(z) z.StartsWith("$GPGGA")).Take(15).Select(Function(z) New Global.NorbeTia.GNSS.GNSS_Datensatz(z)).ToList
            Dim Leer As New List(Of Global.NorbeTia.GNSS.GNSS_Datensatz)
            Dim P As New GPS_Punkt(0)
            Dim Lizenz_Geoid = Globale_Objekte.Lizenz.Modul_Geoid
            Geo.UI(Sub()
                       Dim Tabelle = Path.Combine(Globale_Objekte.Undulationstabellenpfad, "Undulation_Test.db")
                       Dim HST = Globale_Objekte.Parameter.Höhenstatus_aktuell, Tabelle_HST = HST.Undulationstabelle
                       Globale_Objekte.Lizenz.Modul_Geoid = Softlock.Lizenz.eModulstatus.Vollversion
                       HST.Undulationstabelle = "Undulation_Test"
                       Try
                           Geoid_Höhen_SQLite.SQL_DB_erstellen(Tabelle, New List(Of String) From {Raster})
                           Geoid_Höhen_SQLite.Geoid_DB_öffnen("Undulation_Test.db")
                           Funktionen.GPS.GPS_Messdaten_zu_Punkteigenschaften(P, Leer, GGA, Leer, Leer, Leer, "8", 1.5, 0)
                       Finally
                           Geoid_Höhen_SQLite.Geoid_DB_schließen()
                           Globale_Objekte.Lizenz.Modul_Geoid = Lizenz_Geoid
                           HST.Undulationstabelle = Tabelle_HST
                           File.Delete(Tabelle)
                       End Try
                   End Sub)
            Assert.Equal(47.0, P.Geoidundulation, 3)
            Assert.Equal(23.701, P.Z_Koordinate, 3)
        End Sub

        ''' <summary>G9's arc intersection, second page (sun direction, 10 m): reading the resulting
        ''' point leaves P1 at its measured position, and a second read gives the same point.</summary>
        <Fact>
        Public Sub Bogenschnitt_Ergebnis_verschiebt_P1_nicht()
            Geo.Projekt_anlegen("G9Bs")
            Dim P1 As New GPS_Punkt(0) With {.Y_Koordinate_GPS = 32314027.081, .X_Koordinate_GPS = 5710717.42}
            Dim Erstes As GPS_Punkt = Nothing, Zweites As GPS_Punkt = Nothing
            Geo.UI(Sub()
                       Dim Messung As New frmGPS_Messung
                       Dim Bs As New ctrlGPS_Bogenschnitt(Messung, P1)
                       Geo.Element(Of Object)(Bs, "DetailView_MideVo1").CurrentPageIndex = 1
                       Geo.Element(Of Object)(Bs, "cmbReferenz").SelectedIndex = 0
                       Geo.Element(Of Object)(Bs, "txtStrecke").Value = 10
                       Erstes = Bs.GPS_Punkt_nach_Schnitt
                       Zweites = Bs.GPS_Punkt_nach_Schnitt
                       Bs.Schließen_und_Aufräumen()
                       Bs.Dispose()
                       Messung.Dispose()
                   End Sub)
            Assert.Equal(32314027.081, P1.Y_Koordinate_GPS, 3)
            Assert.Equal(5710717.42, P1.X_Koordinate_GPS, 3)
            Assert.Equal(10.0, Math.Sqrt((Erstes.Y_Koordinate_GPS - 32314027.081) ^ 2 + (Erstes.X_Koordinate_GPS - 5710717.42) ^ 2), 2)
            Assert.Equal(Erstes.Y_Koordinate_GPS, Zweites.Y_Koordinate_GPS, 2)
            Assert.Equal(Erstes.X_Koordinate_GPS, Zweites.X_Koordinate_GPS, 2)
        End Sub

        ''' <summary>G9's stake-out with a geoid table open (undulation 47,000 m all around the
        ''' target): after start and stop on the stake-out page the result dZ is the ellipsoidal
        ''' 72,201 m less the antenna of 1,5 m and the undulation, 23,701 m, against the target's
        ''' 24,701 m.</summary>
        <Fact>
        Public Sub Absteckergebnis_dZ_wird_um_die_Geoidundulation_reduziert()
            Einrichten("G9AbstGeoid", NMEA_Epochen("0.009", "0.012", "5131.01528235"))
            Geo.Importieren("G9AbstGeoid", {"200,32314030.081,5710721.420,24.701"})
            Dim Raster = Geoid_Raster()
            Dim dZ As String = Nothing
            Dim Lizenz_Geoid = Globale_Objekte.Lizenz.Modul_Geoid
            Geo.UI(Sub()
                       Dim Tabelle = Path.Combine(Globale_Objekte.Undulationstabellenpfad, "Undulation_Test.db")
                       Dim HST = Globale_Objekte.Parameter.Höhenstatus_aktuell, Tabelle_HST = HST.Undulationstabelle
                       Globale_Objekte.Lizenz.Modul_Geoid = Softlock.Lizenz.eModulstatus.Vollversion
                       HST.Undulationstabelle = "Undulation_Test"
                       Try
                           Geoid_Höhen_SQLite.SQL_DB_erstellen(Tabelle, New List(Of String) From {Raster})
                           Geo.Bei(Of frmGPS_Messung)(Sub(f)
                                                          ' The screen opens its own table as it loads.
                                                          Geoid_Höhen_SQLite.Geoid_DB_öffnen("Undulation_Test.db")
                                                          Geo.Klick(f, "cmdGPS_Antenne_verbinden_Clicked")
                                                          Warten(Function() Geo.Element(Of Boolean)(f, "_GPS_Daten_Übertragung_aktiv"))
                                                          Geo.Element(Of Object)(f, "DetailView1").CurrentPageIndex = 2
                                                          Geo.Element(Of Object)(f, "txtAbsteckung_Antennenhöhe").Value = 1.5
                                                          Geo.Eingabe(f, "txtPNR_Absteckung", "200")
                                                          Geo.Rufe(f, "cmdMessung_StartStop_Absteckung_Click", Nothing, EventArgs.Empty)
                                                          Warten(Function() Not Geo.Element(Of Boolean)(f, "Messung_läuft"))
                                                          dZ = CStr(Geo.Element(Of Object)(f, "ItemAbsteckung_Ergebnis_dZ").Text)
                                                          Geo.Klick(f, "cmdGPS_Antenne_verbinden_Clicked")
                                                      End Sub)
                           Geo.Menü(0, 3)
                       Finally
                           Geoid_Höhen_SQLite.Geoid_DB_schließen()
                           Globale_Objekte.Lizenz.Modul_Geoid = Lizenz_Geoid
                           HST.Undulationstabelle = Tabelle_HST
                           File.Delete(Tabelle)
                       End Try
                   End Sub)
            Assert.True("-1,000m" = dZ, dZ & " | " & String.Join(" | ", Geo.Meldungen))
        End Sub

        ''' <summary>A geoid grid file around the replayed position, undulation 47,0 m throughout.</summary>
        Private Function Geoid_Raster() As String
            Dim Raster = Path.Combine(Geo.Ordner, "Geoid_Test.txt")
            Dim Zeilen As New List(Of String)
            For i = 0 To 14
                For j = 0 To 10
                    Zeilen.Add((51.4 + i / 60).ToString(Globalization.CultureInfo.InvariantCulture) & " " & (6.2 + j / 40).ToString(Globalization.CultureInfo.InvariantCulture) & " 47.0")
                Next
            Next
            File.WriteAllLines(Raster, Zeilen)
            Return Raster
        End Function
    End Class
End Namespace
