Imports System.Threading
Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class PolarTests

        ''' <summary>The settings' instrument is the SDK's mock total station ("BRIMETO Test"), chosen
        ''' in frmParameter; the licence holds the telemetry driver module that it asks for.</summary>
        Private Shared Sub Mock_einstellen()
            Globale_Objekte.Lizenz.Modul_Telemetrietreiber = Softlock.Lizenz.eModulstatus.Vollversion
            Geo.UI(Sub()
                       Geo.Bei(Of frmParameter)(Sub(f)
                                                    Dim Typ = Geo.Element(Of Object)(f, "cmbTachymetertyp")
                                                    For i = 0 To Typ.Items.Length - 1
                                                        If Typ.Items(i).ToString = "BRIMETO Test" Then Typ.SelectedIndex = i
                                                    Next
                                                    Geo.Rufe(f, "cmbTachymetertyp_Changed", Typ, New Renvaren.Controls.DetailView.ItemEventArgs)
                                                    Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                End Sub)
                       Geo.Menü(1, 3)
                   End Sub)
            Geo.Leeren()
        End Sub

        ''' <summary>The driver the polar screen loaded takes its DLL from the worktree's
        ''' bin\lib\brasatec\Drivers (the program's own folder there is the test runner's).</summary>
        Private Shared Sub Treiber_auf_Mock_DLL()
            Dim Treiber = DirectCast(Globale_Objekte.Tachymetertreiber, NorbeTia.Tachymeter.Brimeto_TPSDK_Tachymeter)
            Treiber.TPSDK_Treiber_DLL = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "bin", "lib", "brasatec", "Drivers", Path.GetFileName(Treiber.TPSDK_Treiber_DLL)))
        End Sub

        ''' <summary>Point number and code of the target, then the measure button's click; waits
        ''' for the measurement as the screen's timer does.</summary>
        Private Shared Sub Messen(f As frmPolarpunktberechnung, PNR As String, Code As Berechnungsschritt.mögliche_Punktcodes, Button As String)
            Geo.Eingabe(f, "txtPNR_N", PNR)
            Geo.Rufe(f, "set_Punktcode_in_Combobox", Code)
            Geo.Rufe(f, "cmdMessung_Click", Geo.Element(Of Object)(f, Button))
            Dim Uhr = Stopwatch.StartNew
            Do While CBool(Geo.Element(Of Object)(f, "Messung_läuft")) AndAlso Uhr.ElapsedMilliseconds < 60000
                Application.DoEvents()
                Thread.Sleep(20)
            Loop
        End Sub

        ''' <summary>G7: station on 1 (Y 100, X 200), oriented on 2 due north of it, then new point 3
        ''' measured with the mock (reflectorless) in the same direction: it is stored due north of
        ''' 1, 7.5 to 12.5 m away (the mock's distances).</summary>
        <Fact>
        Public Sub Station_Orientierung_und_Neupunkt_mit_Mock()
            Geo.Projekt_anlegen("G7", "1,100.000,200.000,50.000", "2,100.000,300.000,50.000")
            Mock_einstellen()
            Geo.UI(Sub()
                       Geo.Bei(Of frmPolarpunktberechnung)(Sub(f)
                                                               Treiber_auf_Mock_DLL()
                                                               Geo.Eingabe(f, "txtPNR_1", "1")
                                                               Geo.Element(Of Object)(f, "DetailView1").Pages(1).Show()
                                                               Messen(f, "2", Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, "cmdMessung_R")
                                                               Geo.Rufe(f, "cmdHinzu_Click", Nothing, EventArgs.Empty)
                                                               Messen(f, "3", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung, "cmdMessung_R")
                                                           End Sub)
                       Geo.Bei(Of frmPolarpunktberechnung_Orientierung)(Sub(f) Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty))
                       Geo.Menü(0, 2)
                   End Sub)
            Dim P = Funktionen.Ermittle_Punkt_zu_PNR("3", -1)
            Assert.True(P IsNot Nothing, String.Join(" | ", Geo.Meldungen))
            Assert.InRange(P.Lagen(0).Y, 99.995, 100.005)
            Assert.InRange(P.Lagen(0).X, 207.0, 212.5)
            Assert.DoesNotContain(Geo.Meldungen, Function(m) m.StartsWith("SKRIPTFEHLER") OrElse m.StartsWith("UNERWARTET") OrElse m.StartsWith("AUSNAHME"))
        End Sub
    End Class
End Namespace
