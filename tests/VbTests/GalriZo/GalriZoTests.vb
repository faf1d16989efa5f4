Imports System.Globalization
Imports System.IO.Compression
Imports System.Reflection
Imports System.Threading
Imports System.Xml.Linq
Imports System.Windows.Forms

Namespace GalriZoTests

    ''' <summary>
    ''' GalriZo's file jobs, run through frmMain's own code on files in the program's folder (the
    ''' folder Parameter beside the program, Daten beside that) that each test lays out and removes.
    ''' Message boxes and file dialogs that the code opens are answered by <see cref="Dialoge"/>.
    ''' </summary>
    <Collection("GalriZo")>
    Public Class GalriZoTests
        Implements IDisposable

        Private ReadOnly Programmordner As String
        Private ReadOnly Parameterordner As String
        Private ReadOnly Datenordner As String
        Private ReadOnly Ordner As String = Path.Combine(Path.GetTempPath(), "galrizo_" & Guid.NewGuid().ToString("N"))
        Private ReadOnly Dialoge As New Dialoge
        Private ReadOnly Form As GalriZo.frmMain

        Public Sub New()
            ' GalriZo refuses to run unless the decimal separator is ",".
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            Programmordner = Programm_Ordner()
            ' The folders below are laid out beside GalriZo.exe in the test's output folder only.
            Assert.Equal(Path.GetDirectoryName(GetType(GalriZo.frmMain).Assembly.Location), Programmordner)
            Parameterordner = Path.Combine(Programmordner, "Parameter")
            Datenordner = Path.Combine(Directory.GetParent(Programmordner).FullName, "Daten")
            ' Each test starts with only its own lists (the build copies GEO mobile's into the folder).
            If Directory.Exists(Parameterordner) Then Directory.Delete(Parameterordner, True)
            Directory.CreateDirectory(Parameterordner)
            Directory.CreateDirectory(Ordner)
            File.WriteAllText(Path.Combine(Parameterordner, "SY.xml"),
                "<?xml version=""1.0""?>" & vbLf &
                "<ArrayOfSymbolcode><Symbolcode><Wert>5</Wert><Bezeichner>Zaun</Bezeichner><Kataster>true</Kataster><Topografie>true</Topografie></Symbolcode>" &
                "<Symbolcode><Wert>7</Wert><Bezeichner>Mauer</Bezeichner><Kataster>false</Kataster><Topografie>true</Topografie></Symbolcode></ArrayOfSymbolcode>")
            File.WriteAllText(Path.Combine(Parameterordner, "Linienarten.G8L"), "<Linienarten></Linienarten>")
            Form = New GalriZo.frmMain()
        End Sub

        ''' <summary>
        ''' The program's folder as GalriZo sees it (My.Application.Info.DirectoryPath). Under the test
        ''' runner GalriZo is not the entry assembly, so its application gets GalriZo's own assembly
        ''' information, as when GalriZo.exe runs.
        ''' </summary>
        Private Shared Function Programm_Ordner() As String
            Dim MyProject As Type = GetType(GalriZo.frmMain).Assembly.GetType("GalriZo.My.MyProject")
            Dim App As Microsoft.VisualBasic.ApplicationServices.ApplicationBase = MyProject.GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).GetValue(Nothing)
            GetType(Microsoft.VisualBasic.ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", BindingFlags.NonPublic Or BindingFlags.Instance).
                SetValue(App, New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(GetType(GalriZo.frmMain).Assembly))
            Return App.Info.DirectoryPath
        End Function

        Private Function Aufruf(Name As String, ParamArray Argumente As Object()) As Object
            Dim m = GetType(GalriZo.frmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
            Try
                Return m.Invoke(Form, Argumente)
            Catch ex As TargetInvocationException
                Throw ex.InnerException
            End Try
        End Function

        Private Function Element(Name As String) As Object
            Return GetType(GalriZo.frmMain).GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Form)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Dialoge.Dispose()
            Form.Dispose()
            Directory.Delete(Parameterordner, True)
            If Directory.Exists(Datenordner) Then Directory.Delete(Datenordner, True)
            For Each Datei In Directory.GetFiles(Programmordner, "*.gslic")
                File.Delete(Datei)
            Next
            Directory.Delete(Ordner, True)
        End Sub

        <Fact>
        Public Sub Parameterliste_wird_gelesen_und_zurückgespeichert()
            Aufruf("frmMain_Load", Form, EventArgs.Empty)
            Dim Grid As DataGridView = Element("DataGridView_SY")
            Assert.Equal("Zaun", Grid.Rows(0).Cells(1).Value)
            Assert.Equal("Mauer", Grid.Rows(1).Cells(1).Value)

            Grid.Rows(1).Cells(1).Value = "Mauer, verputzt"
            Aufruf("cmdOK_Click", Nothing, EventArgs.Empty)

            Dim Gespeichert = XDocument.Load(Path.Combine(Parameterordner, "SY.xml"))
            Assert.Equal({"Zaun", "Mauer, verputzt"}, Gespeichert.Descendants("Bezeichner").Select(Function(x) x.Value).ToArray())
            Assert.Equal({"5", "7"}, Gespeichert.Descendants("Wert").Select(Function(x) x.Value).ToArray())
            Assert.Empty(Dialoge.Meldungen)
        End Sub

        <Fact>
        Public Sub GEOINT_INI_Wert_wird_gelesen_und_geschrieben()
            Dim Ini As String = Path.Combine(Ordner, "GEOINT.ini")
            File.WriteAllText(Ini, "[GEOINT]" & vbLf & "Erdradius = 6390" & vbLf & "PNR_Suchradius = 2,5" & vbLf & "PNR_Inkrement = 10" & vbLf)

            Aufruf("Lese_GEOINT_ini", Ini)
            Assert.Equal(6390D, CType(Element("txtErdradius"), NumericUpDown).Value)
            Assert.Equal(2.5D, CType(Element("txtPNRSuchradius"), NumericUpDown).Value)

            CType(Element("txtErdradius"), NumericUpDown).Value = 6371D
            CType(Element("txtPNR_Inkrement"), NumericUpDown).Value = 1D
            Aufruf("Speichere_GEOINT_ini", Ini)

            ' A value equal to its default (PNR_Inkrement 1) is removed from the file.
            Dim Zeilen = File.ReadAllLines(Ini)
            Assert.Contains("Erdradius = 6371", Zeilen)
            Assert.Contains("PNR_Suchradius = 2,5", Zeilen)
            Assert.DoesNotContain(Zeilen, Function(z) z.StartsWith("PNR_Inkrement"))
            Assert.Empty(Dialoge.Meldungen)
        End Sub

        <Fact>
        Public Sub Parameter_werden_als_ZIP_exportiert_und_importiert()
            File.WriteAllText(Path.Combine(Parameterordner, "GeoInt_Fehlerlog.txt"), "Log")
            File.WriteAllText(Path.Combine(Parameterordner, "SY.bak"), "alt")
            Aufruf("frmMain_Load", Form, EventArgs.Empty)
            Dim Zip As String = Path.Combine(Ordner, "Export.zip")

            Dialoge.Dateiname = Zip
            Aufruf("cmdDatenaustauschExport_Click", Nothing, EventArgs.Empty)
            Using Archiv = ZipFile.OpenRead(Zip)
                Assert.Equal({"Linienarten.G8L", "NorbeTia.tmp", "SY.xml"}, Archiv.Entries.Select(Function(x) x.FullName).OrderBy(Function(x) x).ToArray())
            End Using

            Dim Original As String = File.ReadAllText(Path.Combine(Parameterordner, "SY.xml"))
            File.Delete(Path.Combine(Parameterordner, "SY.xml"))
            Aufruf("cmdDatenaustauschImport_Click", Nothing, EventArgs.Empty)

            Assert.Equal(Original, File.ReadAllText(Path.Combine(Parameterordner, "SY.xml")))
            Assert.False(File.Exists(Path.Combine(Parameterordner, "NorbeTia.tmp")))
            Assert.Equal(2, CType(Element("DataGridView_SY"), DataGridView).Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Assert.Equal({"Einstellungen erfolgreich gesichert.", "Einstellungen erfolgreich importiert."}, Dialoge.Meldungen.Where(Function(m) m.StartsWith("Einstellungen")).ToArray())
        End Sub

        <Fact>
        Public Sub Symbolcodes_Export_mit_großgeschriebener_Endung()
            Aufruf("frmMain_Load", Form, EventArgs.Empty)
            Dim Datei As String = Path.Combine(Ordner, "Liste.CSV")

            Aufruf("Exportiere_Datei", Datei)

            Assert.Equal({"5;Zaun", "7;Mauer"}, File.ReadAllLines(Datei))
            Assert.Equal({"Export abgeschlossen!"}, Dialoge.Meldungen.ToArray())
        End Sub

        <Fact>
        Public Sub Import_weist_ein_ZIP_ohne_Sicherungskennung_zurück()
            Dim Zip As String = Path.Combine(Ordner, "Fremd.zip")
            Using Archiv = ZipFile.Open(Zip, ZipArchiveMode.Create)
                Using w As New StreamWriter(Archiv.CreateEntry("SY.xml").Open())
                    w.Write("<ArrayOfSymbolcode />")
                End Using
            End Using
            Aufruf("frmMain_Load", Form, EventArgs.Empty)
            Dim Vorher As String = File.ReadAllText(Path.Combine(Parameterordner, "SY.xml"))

            Dialoge.Dateiname = Zip
            Aufruf("cmdDatenaustauschImport_Click", Nothing, EventArgs.Empty)

            Assert.Equal(Vorher, File.ReadAllText(Path.Combine(Parameterordner, "SY.xml")))
            Assert.StartsWith("Bei der gewählten ZIP-Datei handelt es sich offenbar nicht um eine NorbeTia-Sicherung!", Dialoge.Meldungen.Last())
        End Sub

        <Fact>
        Public Sub Entpacken_übergeht_Einträge_außerhalb_des_Zielordners()
            Dim Zip As String = Path.Combine(Ordner, "Fremd.zip")
            Using Archiv = ZipFile.Open(Zip, ZipArchiveMode.Create)
                For Each Name In {"gut.txt", "../boese.txt", "unter/../../auch_boese.txt"}
                    Using w As New StreamWriter(Archiv.CreateEntry(Name).Open())
                        w.Write(Name)
                    End Using
                Next
            End Using
            Dim Ziel As String = Path.Combine(Ordner, "Ziel")

            GalriZo.Funktionen.DateiEntpacken(Zip, Ziel, "")

            Assert.Equal("gut.txt", File.ReadAllText(Path.Combine(Ziel, "gut.txt")))
            Assert.False(File.Exists(Path.Combine(Ordner, "boese.txt")))
            Assert.False(File.Exists(Path.Combine(Ordner, "auch_boese.txt")))
        End Sub

        <Fact>
        Public Sub Sicherung_kopiert_die_Projektdatenbanken()
            Directory.CreateDirectory(Datenordner)
            File.WriteAllText(Path.Combine(Datenordner, "Baustelle.db"), "B")
            File.WriteAllText(Path.Combine(Datenordner, "Kataster.db"), "K")
            File.WriteAllText(Path.Combine(Datenordner, "Notiz.txt"), "N")
            CType(Element("txtSicherungsverzeichnis"), TextBox).Text = Ordner

            Aufruf("Backup_alle_Projekte_sofort_sichern")

            Dim Ziel As String = Path.Combine(Ordner, "NorbeTia Sicherung")
            Assert.Equal({"Baustelle.db", "Kataster.db"}, Directory.GetFiles(Ziel).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(d) d).ToArray())
            Assert.Equal("K", File.ReadAllText(Path.Combine(Ziel, "Kataster.db")))
            Assert.Equal("2 Projekte wurden erfolgreich gesichert.", Dialoge.Meldungen.Last())
        End Sub

        <Fact>
        Public Sub Lizenzdatei_wird_in_den_Programmordner_kopiert()
            File.WriteAllText(Path.Combine(Programmordner, "alt.gslic"), "vorher")
            Dim Gewählt As String = Path.Combine(Ordner, "neu.gslic")
            File.WriteAllText(Gewählt, "Testinhalt, keine Lizenz")
            CType(Element("txtLizenzdatei"), TextBox).Text = Gewählt

            Aufruf("cmdLizenzAktualisieren_Click", Nothing, EventArgs.Empty)

            Assert.Equal({"neu.gslic"}, Directory.GetFiles(Programmordner, "*.gslic").Select(Function(d) Path.GetFileName(d)).ToArray())
            Assert.Equal("Testinhalt, keine Lizenz", File.ReadAllText(Path.Combine(Programmordner, "neu.gslic")))
            Assert.Equal({"Lizenz erfolgreich aktualisiert."}, Dialoge.Meldungen.ToArray())
        End Sub

        ''' <summary>
        ''' Shows the form with the list of this tab open and the cell of the given row selected: the
        ''' grids edit on enter, so the cell's editor is open, as after a click into the row. The list
        ''' is enabled as the form's timer does once the files are loaded.
        ''' </summary>
        Private Function Liste_zeigen(Reiter As String, Grid As String, Zeile As Integer) As DataGridView
            Form.Show()
            CType(Element("TabControl2"), TabControl).SelectedTab = Element("Tab_Einrichtung")
            CType(Element("TabControl1"), TabControl).SelectedTab = Element(Reiter)
            Dim Liste As DataGridView = Element(Grid)
            Liste.Enabled = True
            Liste.Focus()
            Liste.CurrentCell = Liste.Rows(Zeile).Cells(0)
            Liste.Rows(Zeile).Selected = True
            Application.DoEvents()
            Return Liste
        End Function

        <Fact>
        Public Sub Zeile_hoch_Löschen_und_Symbolcode_Import_bei_offenem_Zelleditor()
            File.WriteAllText(Path.Combine(Parameterordner, "Meßstapel.xml"),
                "<?xml version=""1.0""?>" & vbLf & "<ArrayOfMeßstapel><Meßstapel><Name>Stapel West</Name></Meßstapel>" &
                "<Meßstapel><Name>Stapel Ost</Name></Meßstapel><Meßstapel><Name>Stapel Nord</Name></Meßstapel></ArrayOfMeßstapel>")
            Dim Liste = Liste_zeigen("TabPage_Meßstapel_XML", "DataGridView_Meßstapel", 1)
            Assert.True(Liste.IsCurrentCellInEditMode)
            Aufruf("cmdHoch_Click", Nothing, EventArgs.Empty)
            Aufruf("cmdOK_Click", Nothing, EventArgs.Empty)
            Assert.Equal({"Stapel Ost", "Stapel West", "Stapel Nord"}, XDocument.Load(Path.Combine(Parameterordner, "Meßstapel.xml")).Descendants("Name").Select(Function(x) x.Value).ToArray())
            Liste = Liste_zeigen("TabPage_Meßstapel_XML", "DataGridView_Meßstapel", 1)
            Assert.True(Liste.IsCurrentCellInEditMode)
            Aufruf("cmdLöschen_Click", Nothing, EventArgs.Empty)
            Aufruf("cmdOK_Click", Nothing, EventArgs.Empty)
            Assert.Equal({"Stapel Ost", "Stapel Nord"}, XDocument.Load(Path.Combine(Parameterordner, "Meßstapel.xml")).Descendants("Name").Select(Function(x) x.Value).ToArray())

            Liste = Liste_zeigen("TabPage_SY_XML", "DataGridView_SY", 0)
            Assert.True(Liste.IsCurrentCellInEditMode)
            Dialoge.Dateiname = Path.Combine(Ordner, "SY.par")
            File.WriteAllText(Dialoge.Dateiname, "SY,501,Pegel" & vbLf & "SY,502,Schacht" & vbLf)
            Aufruf("cmdImport_Click", Nothing, EventArgs.Empty)
            Aufruf("cmdOK_Click", Nothing, EventArgs.Empty)
            Assert.Equal({"501", "502"}, XDocument.Load(Path.Combine(Parameterordner, "SY.xml")).Descendants("Wert").Select(Function(x) x.Value).ToArray())
        End Sub

    End Class

    ''' <summary>
    ''' Answers the modal windows that the code under test opens on this thread: a message box is
    ''' noted and closed with its first button (OK, Yes); a file dialog gets <see cref="Dateiname"/>.
    ''' </summary>
    Public Class Dialoge
        Implements IDisposable

        Public ReadOnly Meldungen As New List(Of String)
        Public Dateiname As String
        Private WithEvents Takt As New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
        Private _Klick_läuft As Boolean

        Private Sub Takt_Tick(sender As Object, e As EventArgs) Handles Takt.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.GetType().Name = "MessageBoxForm" Then
                    Meldungen.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                    Dim Knöpfe As MessageBoxButtons = f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                    f.DialogResult = If(Knöpfe = MessageBoxButtons.YesNo OrElse Knöpfe = MessageBoxButtons.YesNoCancel, DialogResult.Yes, DialogResult.OK)
                ElseIf f.Modal AndAlso Dateiname IsNot Nothing AndAlso Not _Klick_läuft Then
                    Dim Namensfeld = Steuerelemente(f).OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                    Dim Knopf = Steuerelemente(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Save" OrElse b.Text.Replace("&", "") = "Open")
                    If Namensfeld IsNot Nothing AndAlso Knopf IsNot Nothing Then
                        ' Clicked from the message loop, not inside the tick: a message box that the
                        ' click opens is answered by the next tick (a tick does not run while the last
                        ' one has not returned). As a user would, the file's folder is opened first:
                        ' Mono's dialog starts in ~/Desktop, and while the folder it shows does not
                        ' exist its CheckPathExists refuses every name.
                        Dim Ansicht = Steuerelemente(f).First(Function(c) c.GetType().Name = "MWFFileView")
                        _Klick_läuft = True
                        f.BeginInvoke(New MethodInvoker(Sub()
                                                            Try
                                                                Ansicht.GetType().GetMethod("ChangeDirectory", {GetType(Object), GetType(String)}).Invoke(Ansicht, {Nothing, Path.GetDirectoryName(Dateiname)})
                                                                Namensfeld.Text = Dateiname
                                                                Knopf.PerformClick()
                                                            Finally
                                                                _Klick_läuft = False
                                                            End Try
                                                        End Sub))
                    End If
                End If
            Next
        End Sub

        Private Shared Iterator Function Steuerelemente(c As Control) As IEnumerable(Of Control)
            For Each k As Control In c.Controls
                Yield k
                For Each u In Steuerelemente(k)
                    Yield u
                Next
            Next
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Takt.Dispose()
        End Sub
    End Class

End Namespace
