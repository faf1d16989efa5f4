Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class LinienerfassungTests

        ''' <summary>G26: in a project without line types the polar screen's line-type button opens
        ''' frmLinienerfassung; "Zaun" (picked from Linienarten.G8L's list) added there and OK is written
        ''' to the project's database as "1-Zaun", and the line-type button then offers it.</summary>
        <Fact>
        Public Sub Linienart_hinzufügen_aus_der_Polaraufnahme()
            Geo.Projekt_anlegen("G26", "1,100.000,200.000,50.000")
            File.WriteAllText(Path.Combine(Globale_Objekte.ParameterPfad, "Linienarten.G8L"), "<Linienarten><Linienart name=""Zaun"" norbetia=""true""/></Linienarten>")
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
            Dim Linienart As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmPolarpunktberechnung)(Sub(f)
                                                               Geo.Klick(f, "cmdAGLinienarten_Click")
                                                               Geo.Klick(f, "cmdAGLinienarten_Click")
                                                               Linienart = Geo.Element(Of Control)(f, "cmdAGLinienarten").Text
                                                           End Sub)
                       Geo.Bei(Of frmLinienerfassung)(Sub(f)
                                                          ' The pick list (ctrlAuswahlhilfe on an overlay) takes its first row.
                                                          Dim Uhr As New Timer With {.Interval = 100}
                                                          AddHandler Uhr.Tick, Sub()
                                                                                   For Each o As Form In Application.OpenForms.Cast(Of Form).ToList
                                                                                       For Each c As Control In o.Controls
                                                                                           If TypeOf c Is ctrlAuswahlhilfe Then
                                                                                               Uhr.Stop()
                                                                                               Geo.Rufe(c, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                                                               Exit Sub
                                                                                           End If
                                                                                       Next
                                                                                   Next
                                                                               End Sub
                                                          Uhr.Start()
                                                          Geo.Klick(f, "cmdLinieHinzu_Click")
                                                          Geo.Klick(f, "cmdOK_Click")
                                                      End Sub)
                       Geo.Menü(0, 2)
                   End Sub)
            Dim in_DB = Globale_Objekte.SQL_Datenbankzugriff.getParameter("Linienerfassung_Linienarten")
            Assert.True("1-Zaun" = in_DB, in_DB & " || " & String.Join(" | ", Geo.Meldungen))
            Assert.Equal("1-Zaun", Linienart)
            Assert.DoesNotContain(Geo.Meldungen, Function(m) m.StartsWith("SKRIPTFEHLER") OrElse m.StartsWith("UNERWARTET") OrElse m.StartsWith("NICHT GESCHLOSSEN"))
        End Sub
    End Class
End Namespace
