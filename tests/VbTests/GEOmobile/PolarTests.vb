Imports System.Threading
Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class PolarTests

        ''' <summary>The settings' instrument is the SDK's mock total station ("BRIMETO Test"), chosen
        ''' in frmParameter; the licence holds the telemetry driver module that it asks for.</summary>
        Private Shared Sub Mock_einstellen(Optional Hz_V_anfahren As Boolean = False)
            Globale_Objekte.Lizenz.Modul_Telemetrietreiber = Softlock.Lizenz.eModulstatus.Vollversion
            Geo.UI(Sub()
                       Geo.Bei(Of frmParameter)(Sub(f)
                                                    Dim Typ = Geo.Element(Of Object)(f, "cmbTachymetertyp")
                                                    For i = 0 To Typ.Items.Length - 1
                                                        If Typ.Items(i).ToString = "BRIMETO Test" Then Typ.SelectedIndex = i
                                                    Next
                                                    Geo.Rufe(f, "cmbTachymetertyp_Changed", Typ, New Renvaren.Controls.DetailView.ItemEventArgs)
                                                    If Hz_V_anfahren Then Geo.Element(Of Object)(f, "cmbSollwertabsteckung").SelectedIndex = 1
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

        ''' <summary>While the telemetry menu (ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK) is open,
        ''' the command runs in it; then its close button.</summary>
        Private Shared Sub Im_Telemetriemenü(Befehl As String)
            Dim Uhr As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler Uhr.Tick, Sub()
                                     For Each o As Form In Application.OpenForms.Cast(Of Form).ToList
                                         For Each c As Control In o.Controls
                                             If TypeOf c Is ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK Then
                                                 Uhr.Stop()
                                                 Geo.Rufe(c, Befehl, Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                                                 Geo.Rufe(c, "cmdSchließen_Click", Nothing, EventArgs.Empty)
                                                 Exit Sub
                                             End If
                                         Next
                                     Next
                                 End Sub
            Uhr.Start()
        End Sub

        ''' <summary>G8: the remote menu, opened as the I button's long press does, switches the
        ''' mock's laser pointer on; once it closes, the polar screen measures reflectorless.</summary>
        <Fact>
        Public Sub Telemetriemenü_Laserpointer_schaltet_auf_reflektorlos()
            Geo.Projekt_anlegen("G8", "1,100.000,200.000,50.000")
            Mock_einstellen()
            Dim Modus_vorher, Modus_nachher As Object
            Dim Laser As Boolean
            Geo.UI(Sub()
                       Geo.Bei(Of frmPolarpunktberechnung)(Sub(f)
                                                               Treiber_auf_Mock_DLL()
                                                               Geo.Eingabe(f, "txtPNR_1", "1")
                                                               Geo.Element(Of Object)(f, "DetailView1").Pages(1).Show()
                                                               Modus_vorher = f.Messmodus
                                                               Im_Telemetriemenü("cmdLaserpointer_Clicked")
                                                               Geo.Rufe(f, "cmdAbsteckung_I_Rechtsklick", Geo.Element(Of Object)(f, "cmdMessung_I"))
                                                               Modus_nachher = f.Messmodus
                                                               Laser = Globale_Objekte.Tachymetertreiber.Laserpointer_Status()
                                                           End Sub)
                       Geo.Menü(0, 2)
                   End Sub)
            Assert.Equal(NorbeTia.Tachymeter.Parameter.Messmodus.Richtung_Strecke_Zenit, Modus_vorher)
            Assert.True(Laser, String.Join(" | ", Geo.Meldungen))
            Assert.Equal(NorbeTia.Tachymeter.Parameter.Messmodus.Verlängerung_mit_PNR, Modus_nachher)
        End Sub

        ''' <summary>G7 stake-out: from station 1 oriented on 2, point 4 (Y 103, X 209, 9,487 m away) is
        ''' turned to by the mock (Anfahren) and measured reflectorless: the mock measures in the
        ''' turned direction, so the transverse difference is 0 and the longitudinal one is what the
        ''' mock's 7.5 to 12.5 m leave.</summary>
        <Fact>
        Public Sub Absteckung_mit_Anfahren()
            Geo.Projekt_anlegen("G7ab", "1,100.000,200.000,50.000", "2,100.000,300.000,50.000", "4,103.000,209.000,50.000")
            Mock_einstellen(True)
            Dim dQ As String = Nothing, dL As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmPolarpunktberechnung)(Sub(f)
                                                               Treiber_auf_Mock_DLL()
                                                               Geo.Eingabe(f, "txtPNR_1", "1")
                                                               Geo.Element(Of Object)(f, "DetailView1").Pages(1).Show()
                                                               Messen(f, "2", Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, "cmdMessung_R")
                                                               Geo.Rufe(f, "cmdHinzu_Click", Nothing, EventArgs.Empty)
                                                               Geo.Element(Of Object)(f, "DetailView1").Pages(2).Show()
                                                               Geo.Eingabe(f, "txtPNR_Absteckung", "4")
                                                               Geo.Klick(f, "cmdAbsteckung_Anfahren_Clicked")
                                                               Geo.Rufe(f, "cmdAbsteckung_FGRI_Click", Geo.Element(Of Object)(f, "cmdAbsteckung_R"))
                                                               dQ = CStr(Geo.Element(Of Object)(f, "HeaderAbsteckungDQ").Text)
                                                               dL = CStr(Geo.Element(Of Object)(f, "HeaderAbsteckungDL").Text)
                                                           End Sub)
                       Geo.Bei(Of frmPolarpunktberechnung_Orientierung)(Sub(f) Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty))
                       Geo.Menü(0, 2)
                   End Sub)
            Assert.True(dQ = "0,000", dQ & " / " & dL & " || " & String.Join(" | ", Geo.Meldungen))
            Assert.InRange(Math.Abs(CDbl(dL)), 0.0, 3.02)
        End Sub

        ''' <summary>G7 without an instrument: the measure button's right-click (or long press) on the
        ''' polar screen shows no menu and raises no error.</summary>
        <Fact>
        Public Sub Rechtsklick_ohne_Tachymetertreiber()
            Geo.Projekt_anlegen("G7ot", "1,100.000,200.000,50.000")
            Geo.UI(Sub()
                       Geo.Bei(Of frmPolarpunktberechnung)(Sub(f)
                                                               Dim Treiber = Globale_Objekte.Tachymetertreiber
                                                               Globale_Objekte.Tachymetertreiber = Nothing
                                                               Try
                                                                   Geo.Rufe(f, "cmdAbsteckung_I_Rechtsklick", Geo.Element(Of Object)(f, "cmdMessung_I"))
                                                               Finally
                                                                   Globale_Objekte.Tachymetertreiber = Treiber
                                                               End Try
                                                           End Sub)
                       Geo.Menü(0, 2)
                   End Sub)
            Assert.DoesNotContain(Geo.Meldungen, Function(m) m.StartsWith("SKRIPTFEHLER") OrElse m.StartsWith("AUSNAHME"))
        End Sub

        ''' <summary>G7 with heights: tie target 2 has a position but no height and is measured first,
        ''' then 3 (height 50) with the mock; the mean station height comes from 3 alone, not from a
        ''' height of 0 taken for 2 (whose warning is ignored).</summary>
        <Fact>
        Public Sub Standpunkthöhe_ohne_Anschluss_ohne_Höhe()
            Geo.Projekt_anlegen("G7h", "1,100.000,200.000,50.000", "2,200.000,200.000,0", "3,100.000,300.000,50.000")
            Mock_einstellen()
            Dim Standpunkthöhe As String = Nothing
            Geo.UI(Sub()
                       Dim P = Funktionen.Ermittle_Punkt_zu_PNR("2", -1)
                       P.Höhen.Clear()
                       P.Speichern()
                   End Sub)
            Geo.Antwort("Keine Höhe", 0)
            Geo.UI(Sub()
                       Geo.Bei(Of frmPolarpunktberechnung)(Sub(f)
                                                               Treiber_auf_Mock_DLL()
                                                               Geo.Element(Of Object)(f, "chkMitHöhenberechnung").Checked = True
                                                               Geo.Eingabe(f, "txtPNR_1", "1")
                                                               Geo.Element(Of Object)(f, "DetailView1").Pages(1).Show()
                                                               Messen(f, "2", Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, "cmdMessung_R")
                                                               Geo.Rufe(f, "cmdHinzu_Click", Nothing, EventArgs.Empty)
                                                               Messen(f, "3", Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, "cmdMessung_R")
                                                               Geo.Rufe(f, "cmdHinzu_Click", Nothing, EventArgs.Empty)
                                                               Messen(f, "4", Berechnungsschritt.mögliche_Punktcodes.Neubestimmung, "cmdMessung_R")
                                                           End Sub)
                       For i = 1 To 3
                           Geo.Bei(Of frmPolarpunktberechnung_Orientierung)(Sub(f)
                                                                                  Standpunkthöhe = CStr(Geo.Element(Of Object)(f, "itmStandpunkthöhe").Text)
                                                                                  Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                                              End Sub)
                       Next
                       Geo.Menü(0, 2)
                   End Sub)
            Assert.True(Standpunkthöhe IsNot Nothing, String.Join(" | ", Geo.Meldungen))
            Dim H = CDbl(Standpunkthöhe.Replace(" m", ""))
            Assert.True(H > 45 AndAlso H < 55, Standpunkthöhe & " || " & String.Join(" | ", Geo.Meldungen))
        End Sub
    End Class
End Namespace
