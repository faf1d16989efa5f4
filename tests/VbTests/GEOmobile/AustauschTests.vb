Imports System.Net.Sockets
Imports System.Text
Imports System.Xml
Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class AustauschTests
        Implements IDisposable

        ''' <summary>The messages of an exchange ("Importvorgang beendet!") are not left to the next test.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Geo.UI(Sub() Geo.Leeren())
        End Sub

        Private Shared Function Lage(PNR As String) As String
            Dim P = Funktionen.Ermittle_Punkt_zu_PNR(PNR, -1)
            If P Is Nothing Then Return Nothing
            Dim H = If(P.Höhen.Count > 0, "/" & P.Höhen(0).cs.ToString("0.000"), "")
            Return P.Lagen(0).Y.ToString("0.000") & "/" & P.Lagen(0).X.ToString("0.000") & H
        End Function

        ''' <summary>Opens "Projekt importieren" (1,4) or "exportieren" (1,5) and runs the script on the form.</summary>
        Private Shared Sub Austausch(Export As Boolean, Skript As Action(Of frmDatenaustausch), ParamArray Weitere() As Action)
            Geo.UI(Sub()
                       Geo.Bei(Of frmDatenaustausch)(Skript)
                       For Each w In Weitere
                           w()
                       Next
                       Geo.Menü(1, If(Export, 5, 4))
                   End Sub)
        End Sub

        ''' <summary>G21/G20: "Projekt/Meßdaten an GEO8 (Datei)" with "Punkte und Meßwerte" writes the
        ''' whole project as GEO8 XML into the folder chosen in the folder dialog; "Projekt aus GEO8
        ''' (Datei)" lists that folder and imports the file into a new project with the same points.</summary>
        <Fact>
        Public Sub GEO8_XML_exportieren_und_in_neues_Projekt_importieren()
            Geo.Projekt_anlegen("G21x", "1,100.000,200.000,50.000,12,,,3000", "2,103.500,204.250,51.125")
            Dim Ordner = Path.Combine(Geo.Ordner, "G21x_GEO8")
            Directory.CreateDirectory(Ordner)
            Austausch(True, Sub(f)
                                Geo.Element(Of Object)(f, "cmbDatenaustauschTyp").SelectedIndex = 2
                                Geo.Element(Of Object)(f, "rbExport_Punkte_und_Meßwerte").Checked = True
                                ' The folder dialog (Mono's own form) is answered with the folder.
                                Geo.Bei(Of Form)(Sub(d)
                                                     Dim Dialog = Geo.Element(Of Object)(d, "owner")
                                                     Dialog.GetType.GetField("selectedPath", Geo.BF).SetValue(Dialog, Ordner)
                                                     d.DialogResult = DialogResult.OK
                                                 End Sub)
                                Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                            End Sub)
            Dim Datei = Path.Combine(Ordner, "G21x_GIM.xml")
            Assert.True(File.Exists(Datei), String.Join(" | ", Geo.Meldungen))

            Geo.Projekt_anlegen("G20x")
            Austausch(False, Sub(f)
                                 Geo.Element(Of Object)(f, "txtAustauschVerzeichnis").Tag = Ordner
                                 Geo.Element(Of Object)(f, "cmbDatenaustauschTyp").SelectedIndex = 1
                                 Geo.Rufe(f, "vorhandene_ImEx_Dateien_auflisten")
                                 Geo.Element(Of Object)(f, "cmbMittelungsoption").SelectedIndex = 0
                                 Geo.Element(Of Object)(f, "chkDateiNachImportLöschen").Checked = False
                                 Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                             End Sub)
            Assert.True("100,000/200,000/50,000" = Lage("1"), String.Join(" | ", Geo.Meldungen))
            Assert.Equal("103,500/204,250/51,125", Lage("2"))
            ' Symbol code and the position's ALKIS accuracy level go along.
            Dim P = Funktionen.Ermittle_Punkt_zu_PNR("1", -1)
            Assert.Equal("12", P.Symbolcode)
            Assert.Equal("3000", P.Lagen(0).ALKIS_Genauigkeitsstufe)
        End Sub

        ''' <summary>G21: "Punkte an BRIMETO (JXL)" writes a JobXML job whose points carry the
        ''' project's coordinates (North = X, East = Y).</summary>
        <Fact>
        Public Sub BRIMETO_JXL_exportieren()
            Geo.Projekt_anlegen("G21j", "7,512345.678,5432100.125,88.250")
            Dim Ziel = Path.Combine(Geo.Ordner, "G21j.jxl")
            Austausch(True, Sub(f)
                                Geo.Element(Of Object)(f, "cmbDatenaustauschTyp").SelectedIndex = 4
                                Geo.Element(Of Object)(f, "txtAustauschdatei").Tag = Ziel
                                Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                            End Sub)
            Assert.True(File.Exists(Ziel), String.Join(" | ", Geo.Meldungen))
            Dim Doc As New XmlDocument
            Doc.Load(Ziel)
            Dim Punkt = Doc.SelectSingleNode("/JOBFile/Reductions/Point[Name='7']")
            Assert.Equal("G21j", Doc.DocumentElement.GetAttribute("jobName"))
            Assert.Equal("5432100.125", Punkt.SelectSingleNode("Grid/North").InnerText)
            Assert.Equal("512345.678", Punkt.SelectSingleNode("Grid/East").InnerText)
            Assert.Equal("88.25", Punkt.SelectSingleNode("Grid/Elevation").InnerText)
        End Sub

        ''' <summary>Imports the CSV file with "Mittelung: fragen" and answers frmMittelung with
        ''' "Mittelung"; True when frmMittelung came.</summary>
        Private Shared Function Mit_Mittelung_importieren(Datei As String) As Boolean
            Dim Gemittelt As Boolean
            Try
                Austausch(False, Sub(f)
                                     Geo.Element(Of Object)(f, "cmbDatenaustauschTyp").SelectedIndex = 2
                                     Geo.Element(Of Object)(f, "txtAustauschdatei").Tag = Datei
                                     Geo.Element(Of Object)(f, "cmbMittelungsoption").SelectedIndex = 2
                                     Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                                 End Sub,
                          Sub() Geo.Bei(Of frmMittelung)(Sub(m)
                                                              Gemittelt = True
                                                              Geo.Rufe(m, "cmdMittelung_Click", Nothing, EventArgs.Empty)
                                                          End Sub))
            Finally
                ' The screen keeps its last choice: the other tests import with "überschreiben".
                Funktionen.RegWrite_MIDEVO("Datenaustausch", "Mittelung_Import", 0)
            End Try
            Return Gemittelt
        End Function

        ''' <summary>G20: a point number that comes twice in the import file, with "Mittelung:
        ''' fragen", opens frmMittelung; its "Mittelung" stores the mean of both.</summary>
        <Fact>
        Public Sub Doppelte_Punktnummer_wird_gemittelt()
            Geo.Projekt_anlegen("G20m")
            Dim Datei = Path.Combine(Geo.Ordner, "G20m.csv")
            File.WriteAllLines(Datei, {"5,100.000,200.000,50.000", "5,100.020,200.040,50.060", "6,1.000,2.000,3.000"})
            Assert.True(Mit_Mittelung_importieren(Datei), String.Join(" | ", Geo.Meldungen))
            Assert.Equal("100,010/200,020/50,030", Lage("5"))
            Assert.Equal("1,000/2,000/3,000", Lage("6"))
        End Sub

        ''' <summary>G20: with "Mittelung: fragen" in an empty project, a point number that comes twice
        ''' in the file with two height statuses gives one point with both heights, not two points of
        ''' that number.</summary>
        <Fact>
        Public Sub Punktnummer_mit_zwei_Höhenstati_ergibt_einen_Punkt()
            Geo.Projekt_anlegen("G20h")
            Dim Datei = Path.Combine(Geo.Ordner, "G20h.csv")
            File.WriteAllLines(Datei, {"8,100.000,200.000,50.000,,,100", "8,100.000,200.000,51.000,,,160"})
            Mit_Mittelung_importieren(Datei)
            Dim Punkte = Globale_Objekte.Punkte.Where(Function(p) p.Punktnummer = "8").ToList
            Assert.True(Punkte.Count = 1, Punkte.Count & " | " & String.Join(" | ", Geo.Meldungen))
            Assert.Equal({"100", "160"}, Punkte(0).Höhen.Select(Function(h) h.Höhenstatus).OrderBy(Function(h) h).ToArray)
        End Sub

        ''' <summary>One request of the LAN exchange server: over TCP on 127.0.0.1 when this
        ''' program's server holds port 6060, else on a stream through its own request handler.</summary>
        Private Shared Function An_Server(Kopf As String, Optional Daten As Byte() = Nothing) As Byte()
            Dim Anfrage = Encoding.ASCII.GetBytes(Kopf & vbLf).Concat(If(Daten, {})).ToArray
            Dim Server = GetType(NorbeTia_DA_Server.Funktionen)
            If Server.GetField("_Listener", Geo.BF).GetValue(Nothing) IsNot Nothing Then
                Using Client As New TcpClient("127.0.0.1", NorbeTia_DA_Server.Funktionen.TCP_Port)
                    Dim S = Client.GetStream
                    S.Write(Anfrage, 0, Anfrage.Length)
                    Client.Client.Shutdown(SocketShutdown.Send)
                    Using Antwort As New MemoryStream
                        S.CopyTo(Antwort)
                        Return Antwort.ToArray
                    End Using
                End Using
            End If
            Using S As New MemoryStream
                S.Write(Anfrage, 0, Anfrage.Length)
                S.Position = 0
                Geo.Rufe(Server, "Anfrage_bearbeiten", S)
                Return S.ToArray.Skip(Anfrage.Length).ToArray
            End Using
        End Function

        ''' <summary>Lets the program's message loop (and so tmrGeo8_Austausch) run until the condition holds.</summary>
        Private Shared Sub Warten_bis(Bedingung As Func(Of Boolean))
            Geo.UI(Sub()
                       Dim Uhr = Stopwatch.StartNew
                       Do While Not Bedingung() AndAlso Uhr.Elapsed.TotalSeconds < 30
                           Application.DoEvents()
                           Threading.Thread.Sleep(50)
                       Loop
                   End Sub)
        End Sub

        ''' <summary>G22: the PC puts a GEO8 point file with its trigger (*.pkt, *.s) and then the
        ''' project-list request (request.gi) through the LAN exchange server; the program's
        ''' tmrGeo8_Austausch makes a new project from the point file and answers the request with
        ''' response.gi, which the PC gets back from the server; the list sent back as request_2.gi
        ''' is answered with the exported point file, which the PC gets as well.</summary>
        <Fact>
        Public Sub PC_Austausch_über_Triggerdateien_und_LAN_Server()
            Geo.Projekt_anlegen("G22", "4,10.000,20.000,30.000")
            Dim Antwortdatei = Path.Combine(Globale_Objekte.ProgrammPfad, "response.gi")
            File.Delete(Antwortdatei)

            An_Server("PUT G22neu.pkt", Encoding.Default.GetBytes("V1" & vbCrLf & "3|:|100.5|:|200.25|:|50.125|:||:||:||:|0|:||:||:||:|100" & vbCrLf))
            An_Server("PUT G22neu.s", {})
            Dim Projekt = Path.Combine(Globale_Objekte.DatenPfad, "G22neu.db")
            Warten_bis(Function() Not File.Exists(Path.Combine(Globale_Objekte.ImportPfad, "G22neu.s")) AndAlso File.Exists(Projekt))
            Assert.True(File.Exists(Projekt), String.Join(" | ", Geo.Meldungen))
            Dim DB As New SQL_Datenbank
            Dim Zugriff As New SQL_Datenbankzugriff(DB)
            DB.Init_Datenbank(Projekt, Nothing, Zugriff, True)
            Dim Punkte = Zugriff.getPunkte(Nothing, Nothing)
            DB.Schließe_Verbindungen(False)
            Assert.Equal("3", Punkte.Single.Punktnummer)
            Assert.Equal({100.5, 200.25, 50.125}, {Punkte.Single.Lagen(0).Y, Punkte.Single.Lagen(0).X, Punkte.Single.Höhen(0).cs})

            An_Server("PUT request.gi", Encoding.UTF8.GetBytes("<?xml version=""1.0""?><XML_Austausch_Geo8_Schritt1><Schnittstellen_Version>1</Schnittstellen_Version><Anzahl_Tage>7</Anzahl_Tage></XML_Austausch_Geo8_Schritt1>"))
            Warten_bis(Function() File.Exists(Antwortdatei) AndAlso Not File.Exists(Path.Combine(Globale_Objekte.ProgrammPfad, "request.gi")))
            Dim Antwort = Encoding.UTF8.GetString(An_Server("GET response.gi"))
            Assert.True(Antwort.Contains("<BEZEICHNUNG>G22</BEZEICHNUNG>"), Antwort & " | " & String.Join(" | ", Geo.Meldungen))

            ' The PC sends the list back as its choice (request_2.gi) and gets the exported files.
            File.Delete(Antwortdatei)
            An_Server("PUT request_2.gi", Encoding.UTF8.GetBytes(Antwort))
            Warten_bis(Function() File.Exists(Antwortdatei) AndAlso Not File.Exists(Path.Combine(Globale_Objekte.ProgrammPfad, "request_2.gi")))
            Antwort = Encoding.UTF8.GetString(An_Server("GET response.gi"))
            Assert.True(Antwort.Contains("G22_PRJ.xml"), Antwort & " | " & String.Join(" | ", Geo.Meldungen))
            Dim Punktdatei = Encoding.UTF8.GetString(An_Server("GET G22_PRJ.xml"))
            Assert.True(Punktdatei.Contains("<PNR>4</PNR>"), Punktdatei)
        End Sub

        ''' <summary>G20: with "Mittelung: fragen" a file point whose number the project already has
        ''' opens frmMittelung with the old and the new position; "Mittelung" stores their mean.</summary>
        <Fact>
        Public Sub Vorhandener_Punkt_wird_mit_dem_Importpunkt_gemittelt()
            Geo.Projekt_anlegen("G20v", "5,100.000,200.000,50.000")
            Dim Datei = Path.Combine(Geo.Ordner, "G20v.csv")
            File.WriteAllLines(Datei, {"5,100.020,200.040,50.060"})
            Assert.True(Mit_Mittelung_importieren(Datei), String.Join(" | ", Geo.Meldungen))
            Assert.Equal("100,010/200,020/50,030", Lage("5"))
        End Sub

        ''' <summary>G22: a point file with the name of the open project is not imported by the
        ''' timer: its trigger is dropped with a message and the file stays for a manual import.</summary>
        <Fact>
        Public Sub Punktdatei_des_offenen_Projekts_wird_nicht_automatisch_importiert()
            Geo.Projekt_anlegen("G22o", "4,10.000,20.000,30.000")
            An_Server("PUT G22o.pkt", Encoding.Default.GetBytes("V1" & vbCrLf & "3|:|100.5|:|200.25|:|50.125|:||:||:||:|0|:||:||:||:|100" & vbCrLf))
            An_Server("PUT G22o.s", {})
            Warten_bis(Function() Not File.Exists(Path.Combine(Globale_Objekte.ImportPfad, "G22o.s")))
            Assert.True(Geo.Meldungen.Any(Function(m) m.Contains("G22o.pkt")), String.Join(" | ", Geo.Meldungen))
            Assert.True(File.Exists(Path.Combine(Globale_Objekte.ImportPfad, "G22o.pkt")))
            Assert.Null(Lage("3"))
        End Sub

        ''' <summary>G20: a GEO8 text export (version line, points, a line to a point given by its
        ''' coordinates, a label, an area, a parameter) imported through "Projekt aus GEO8 (Datei)":
        ''' the line's coordinate end becomes a helper point, and the file is deleted afterwards.</summary>
        <Fact>
        Public Sub GEO8_Textdatei_importieren()
            Geo.Projekt_anlegen("G20t")
            Dim Ordner = Path.Combine(Geo.Ordner, "G20t_GEO8")
            Directory.CreateDirectory(Ordner)
            File.WriteAllLines(Path.Combine(Ordner, "G20t.pkt"), {"V1",
                "1|:|100.5|:|200.25|:|50.125|:|12|:||:||:||:|3000|:||:||:|",
                "2|:|110.5|:|210.25|:||:||:||:||:||:||:||:||:||:|",
                "L|:|1|:|2|:|0|:|0",
                "L|:|2|:|120.5.220.25|:|0|:|0",
                "T|:|ABM1|:|105.5|:|205.25|:|50.0|:|ABM",
                "F|:|A|:|100.5|:|200.25|:|110.5|:|210.25|:|120.5|:|200.25",
                "P|:|land|:|by"}, Encoding.Default)
            Austausch(False, Sub(f)
                                 Geo.Element(Of Object)(f, "txtAustauschVerzeichnis").Tag = Ordner
                                 Geo.Element(Of Object)(f, "cmbDatenaustauschTyp").SelectedIndex = 1
                                 Geo.Rufe(f, "vorhandene_ImEx_Dateien_auflisten")
                                 Geo.Element(Of Object)(f, "cmbMittelungsoption").SelectedIndex = 0
                                 Geo.Element(Of Object)(f, "chkDateiNachImportLöschen").Checked = True
                                 Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                             End Sub)
            Dim M = String.Join(" | ", Geo.Meldungen)
            Assert.True("100,500/200,250/50,125" = Lage("1"), M)
            Assert.Equal("110,500/210,250", Lage("2"))
            Assert.Equal("3000", Funktionen.Ermittle_Punkt_zu_PNR("1", -1).Lagen(0).ALKIS_Genauigkeitsstufe)
            Assert.Equal(2, Globale_Objekte.Linien_aus_DB.Count)
            Dim Hilfspunkt = Globale_Objekte.Linien_aus_DB.Single(Function(l) l.PNR1 = "2").PNR2
            Assert.Equal("120,500/220,250", Lage(Hilfspunkt))
            Assert.Equal("ABM1", Globale_Objekte.Beschriftungen_aus_DB.Single.Text)
            Assert.Equal(3, Globale_Objekte.Flächen_aus_DB.Single.X.Count)
            Assert.Equal("BY", Globale_Objekte.Parameter.Bundesland)
            Assert.False(File.Exists(Path.Combine(Ordner, "G20t.pkt")))
        End Sub

        ''' <summary>G20: a GEO8 label line with five values (no kind) is passed over as a line of
        ''' unexpected format; on "go on anyway" the point line after it is still imported.</summary>
        <Fact>
        Public Sub GEO8_Beschriftung_mit_fünf_Werten_bricht_den_Import_nicht_ab()
            Geo.Projekt_anlegen("G20b")
            Dim Ordner = Path.Combine(Geo.Ordner, "G20b_GEO8")
            Directory.CreateDirectory(Ordner)
            File.WriteAllLines(Path.Combine(Ordner, "G20b.pkt"), {"V1", "T|:|ABM1|:|105.5|:|205.25|:|50.0",
                "1|:|100.5|:|200.25|:|50.125|:||:||:||:||:||:||:||:||:|"}, Encoding.Default)
            Austausch(False, Sub(f)
                                 Geo.Element(Of Object)(f, "txtAustauschVerzeichnis").Tag = Ordner
                                 Geo.Element(Of Object)(f, "cmbDatenaustauschTyp").SelectedIndex = 1
                                 Geo.Rufe(f, "vorhandene_ImEx_Dateien_auflisten")
                                 Geo.Element(Of Object)(f, "cmbMittelungsoption").SelectedIndex = 0
                                 Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                             End Sub, Sub() Geo.Antwort("trotzdem fortsetzen?", 0))
            Assert.True("100,500/200,250/50,125" = Lage("1"), String.Join(" | ", Geo.Meldungen))
        End Sub
    End Class
End Namespace
