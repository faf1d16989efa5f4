Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile

    ''' <summary>All GEO mobile tests share one program instance and its window thread.</summary>
    <CollectionDefinition("GEO mobile")>
    Public Class GeoSammlung
        Implements ICollectionFixture(Of GeoEnde)
    End Class

    ''' <summary>After the last GEO mobile test the program's handlers leave NorbeTia.Basis, so that
    ''' other tests' messages do not open its boxes on their thread.</summary>
    Public Class GeoEnde
        Implements IDisposable
        Public Sub Dispose() Implements IDisposable.Dispose
            Geo.Handler_entfernen()
        End Sub
    End Class

    ''' <summary>
    ''' Starts GEO mobile's own start-up once, behind the licence check (the licence object is
    ''' built in memory, as the program's check would), in a temporary program folder, on one
    ''' window thread. Message boxes the program shows are recorded and answered; a screen that a
    ''' menu item opens modally is driven by the script given for its type.
    ''' </summary>
    Friend Module Geo
        Friend Const BF As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static
        Friend Ordner As String
        ''' <summary>Texts of the message boxes shown since the last Leeren.</summary>
        Friend ReadOnly Meldungen As New List(Of String)
        ''' <summary>Which item (0-based) a message box whose text holds the key gets; else its default.</summary>
        Friend ReadOnly Regeln As New List(Of KeyValuePair(Of String, Integer))

        Private _Pumpe As Form
        Private _Uhr As Windows.Forms.Timer
        Private ReadOnly _Skripte As New List(Of KeyValuePair(Of Type, Action(Of Form)))
        Private ReadOnly _Gesehen As New HashSet(Of Form)
        Private ReadOnly _Wartezeit As New Dictionary(Of Form, Integer)

        ''' <summary>Runs the action on the program's window thread and waits for it.</summary>
        Friend Sub UI(Aktion As Action)
            Start()
            Dim Fehler As Exception = Nothing
            _Pumpe.Invoke(New MethodInvoker(Sub()
                                                _aktiv = True
                                                Try
                                                    Aktion()
                                                Catch ex As Exception
                                                    Fehler = ex
                                                Finally
                                                    _aktiv = False
                                                End Try
                                            End Sub))
            If Fehler IsNot Nothing Then Throw New Exception(Fehler.Message, Fehler)
        End Sub

        Private Sub Start()
            If _Pumpe IsNot Nothing Then Exit Sub
            Dim Bereit As New ManualResetEvent(False)
            Dim Fehler As Exception = Nothing
            Dim t As New Thread(Sub()
                                    Try
                                        Einrichten()
                                    Catch ex As Exception
                                        Fehler = ex
                                    End Try
                                    Bereit.Set()
                                    If Fehler Is Nothing Then Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            Bereit.WaitOne()
            If Fehler IsNot Nothing Then Throw New Exception("Start: " & Fehler.ToString)
        End Sub

        Private Sub Einrichten()
            Dim de As New CultureInfo("de-DE")
            CultureInfo.DefaultThreadCurrentCulture = de
            CultureInfo.DefaultThreadCurrentUICulture = de
            Thread.CurrentThread.CurrentCulture = de
            Thread.CurrentThread.CurrentUICulture = de

            ' The program folder is a temporary one; its Parameter folder holds the shipped lists.
            ' (the data folders lie beside the program folder).
            Ordner = Path.Combine(Path.GetTempPath(), "geo_mobile_" & Guid.NewGuid.ToString("N"))
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                                Try
                                                                    Directory.Delete(Ordner, True)
                                                                Catch
                                                                End Try
                                                            End Sub
            Dim Programm As String = Path.Combine(Ordner, "Programm")
            Directory.CreateDirectory(Path.Combine(Programm, "Parameter"))
            For Each Datei In Directory.GetFiles(Ausgelieferte_Parameter(), "*.xml")
                File.Copy(Datei, Path.Combine(Programm, "Parameter", Path.GetFileName(Datei)))
            Next
            ' Direct2D is not to be had here: the GDI graphic.
            File.WriteAllText(Path.Combine(Programm, "Parameter", "GEOINT.ini"), "[GEOINT]" & vbLf & "Grafik_API=0" & vbLf)
            ' Setting the field runs Globale_Objekte's initialisers first, which already read the
            ' folders and GEOINT.ini beside the test runner: those caches start over.
            GetType(Globale_Objekte).GetField("_ProgrammPfad_CACHE", BF).SetValue(Nothing, Programm)
            For Each Feld In GetType(Globale_Objekte).GetFields(BF).Where(Function(x) x.Name.EndsWith("Pfad_CACHE") AndAlso x.Name <> "_ProgrammPfad_CACHE")
                Feld.SetValue(Nothing, Nothing)
            Next
            For Each Name In {"_INIFile", "_INIData", "_INISection_NorbeTia"}
                GetType(GEOINT_INI).GetField(Name, BF).SetValue(Nothing, Nothing)
            Next
            DirectCast(GetType(GEOINT_INI).GetField("_INI_Werte", BF).GetValue(Nothing), System.Collections.IDictionary).Clear()

            ' An exception a screen's event lets out is recorded instead of Mono's dialog.
            AddHandler Application.ThreadException, Sub(o, a) Meldungen.Add("AUSNAHME " & a.Exception.ToString)
            _Pumpe = New Form With {.ShowInTaskbar = False}
            Dim h = _Pumpe.Handle
            _Uhr = New Windows.Forms.Timer With {.Interval = 150}
            AddHandler _Uhr.Tick, AddressOf Uhr_Tick
            _Uhr.Start()

            GetType(Globale_Objekte).Assembly.GetType("NorbeTia.NorbeTia").GetMethod("Skalierung_initialisieren", BF).Invoke(Nothing, Nothing)
            Funktionen.Initialisiere_Renvaren_Messagebox()

            ' The licence object, built in memory as Prüfe_Lizenz would build it from a file.
            Dim L As New Softlock.Lizenz
            L.Büroname = "Testbüro"
            L.Modul_GEOINT = Softlock.Lizenz.eModulstatus.Vollversion
            L.Modul_GPS_Punktaustausch = Softlock.Lizenz.eModulstatus.Vollversion
            Globale_Objekte.Lizenz = L
            Globale_Objekte.Büroname = L.Büroname
            Globale_Objekte.Demomodus = False

            AddHandler Global.NorbeTia.Basis.Funktionen.EventFehlerdialog, AddressOf Funktionen.Fehlerdialog
            AddHandler Global.NorbeTia.Basis.Funktionen.EventFehlerlogDateiSchreiben, AddressOf Funktionen.Fehler_Log_Datei_schreiben
            AddHandler Global.NorbeTia.Basis.Funktionen.EventMessagebox, AddressOf Funktionen.Messagebox_mit_Standardbuttons_anzeigen_mit_ByRef_Rückgabe
            AddHandler Global.NorbeTia.Basis.Funktionen.EventMessagebox_mit_Auswahlliste_anzeigen, AddressOf Funktionen.Messagebox_mit_Auswahlliste_anzeigen_mit_ByRef_Rückgabe
            AddHandler Global.NorbeTia.Basis.Funktionen.EventCursor_Default, AddressOf Funktionen.Cursor_Default
            AddHandler Global.NorbeTia.Basis.Funktionen.EventCursor_Waitcursor, AddressOf Funktionen.Cursor_Waitcursor
            AddHandler Global.NorbeTia.Basis.Funktionen.EventGetVersionsnummer, AddressOf Funktionen.GetVersionsnummer

            If Not Globale_Objekte.Tastatur_anzeigen_x86 Then Globale_Objekte.myMDIParentform.Tastatur_anzeigen(False)
            Globale_Objekte.myfrmMain = New frmMain
            Globale_Objekte.myfrmMain.MdiParent = Globale_Objekte.myMDIParentform
            Globale_Objekte.myfrmMain.Show()
            Globale_Objekte.myMDIParentform.Show()
            Application.DoEvents()
        End Sub

        Friend Sub Handler_entfernen()
            If _Pumpe Is Nothing Then Exit Sub
            RemoveHandler Global.NorbeTia.Basis.Funktionen.EventFehlerdialog, AddressOf Funktionen.Fehlerdialog
            RemoveHandler Global.NorbeTia.Basis.Funktionen.EventFehlerlogDateiSchreiben, AddressOf Funktionen.Fehler_Log_Datei_schreiben
            RemoveHandler Global.NorbeTia.Basis.Funktionen.EventMessagebox, AddressOf Funktionen.Messagebox_mit_Standardbuttons_anzeigen_mit_ByRef_Rückgabe
            RemoveHandler Global.NorbeTia.Basis.Funktionen.EventMessagebox_mit_Auswahlliste_anzeigen, AddressOf Funktionen.Messagebox_mit_Auswahlliste_anzeigen_mit_ByRef_Rückgabe
            RemoveHandler Global.NorbeTia.Basis.Funktionen.EventCursor_Default, AddressOf Funktionen.Cursor_Default
            RemoveHandler Global.NorbeTia.Basis.Funktionen.EventCursor_Waitcursor, AddressOf Funktionen.Cursor_Waitcursor
            RemoveHandler Global.NorbeTia.Basis.Funktionen.EventGetVersionsnummer, AddressOf Funktionen.GetVersionsnummer
        End Sub

        ''' <summary>The Parameter folder shipped beside the program; as other tests share and remove the
        ''' one in the test output, else 014's own source folder above it.</summary>
        Private Function Ausgelieferte_Parameter() As String
            Dim Ordner = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            If File.Exists(Path.Combine(Ordner.FullName, "Parameter", "HST.xml")) Then Return Path.Combine(Ordner.FullName, "Parameter")
            Do While Ordner IsNot Nothing AndAlso Not Directory.Exists(Path.Combine(Ordner.FullName, "GEOmobile", "Parameter"))
                Ordner = Ordner.Parent
            Loop
            Return Path.Combine(Ordner.FullName, "GEOmobile", "Parameter")
        End Function

        ''' <summary>The next form of type T that shows runs the script (which closes it).</summary>
        Friend Sub Bei(Of T As Form)(Skript As Action(Of T))
            _Skripte.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) Skript(DirectCast(f, T))))
        End Sub

        Friend Sub Antwort(Textteil As String, Nr As Integer)
            Regeln.Add(New KeyValuePair(Of String, Integer)(Textteil, Nr))
        End Sub

        Friend Sub Leeren()
            Meldungen.Clear()
            Regeln.Clear()
            Eingaben.Clear()
            _Skripte.Clear()
        End Sub

        Private _im_Tick As Boolean
        ''' <summary>Only while a GEO mobile test runs; other tests' windows are left alone.</summary>
        Private _aktiv As Boolean
        Private Sub Uhr_Tick(sender As Object, e As EventArgs)
            If Not _aktiv Then Exit Sub
            Try
                Uhr_Tick_Formulare()
            Catch ex As Exception
                Meldungen.Add("HARNESSFEHLER " & ex.ToString)
            End Try
        End Sub

        Private Sub Uhr_Tick_Formulare()
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.IsDisposed OrElse Not f.Visible OrElse _Gesehen.Contains(f) Then Continue For
                If f.GetType.Name = "MessageBoxForm" AndAlso f.GetType.GetField("_items", BF) IsNot Nothing Then
                    _Gesehen.Add(f)
                    Dim Items = DirectCast(f.GetType.GetField("_items", BF).GetValue(f), Array)
                    Dim Text = CStr(f.GetType.GetField("_text", BF).GetValue(f))
                    Meldungen.Add(Text)
                    Dim Nr As Integer = -1
                    For Each r In Regeln
                        If Text.Contains(r.Key) Then Nr = r.Value : Exit For
                    Next
                    If Nr < 0 Then Nr = CInt(f.GetType.GetField("_selected", BF).GetValue(f))
                    ' The box may belong to another thread (a Parallel.For worker): closed on its own.
                    f.BeginInvoke(New MethodInvoker(Sub()
                                                        If Nr >= 0 AndAlso Nr < Items.Length Then f.GetType.GetField("Chosen", BF).SetValue(f, Items.GetValue(Nr))
                                                        f.Close()
                                                    End Sub))
                    Continue For
                End If
                ' Windows of other tests (GalriZo, the Today screen) belong to their own threads.
                If f.InvokeRequired Then Continue For
                ' A screen whose Load still runs (its DoEvents lets this tick in) is driven once it has shown.
                If Not CBool(If(GetType(Form).GetField("shown_raised", BF)?.GetValue(f), True)) Then Continue For
                Dim i = _Skripte.FindIndex(Function(s) s.Key Is f.GetType OrElse (s.Key Is GetType(Form) AndAlso Not (f Is _Pumpe OrElse TypeOf f Is frmMain OrElse TypeOf f Is MDIParentform OrElse f.GetType.Name = "NorbeTia_OverlayForm")))
                If i < 0 Then
                    ' A screen no script waits for is closed after some 5 s, so that a test ends.
                    If f Is _Pumpe OrElse TypeOf f Is frmMain OrElse TypeOf f Is MDIParentform OrElse f.GetType.Name = "NorbeTia_OverlayForm" Then Continue For
                    If Not _Wartezeit.ContainsKey(f) Then _Wartezeit(f) = 0
                    _Wartezeit(f) += 1
                    If _Wartezeit(f) = 35 Then
                        Meldungen.Add("UNERWARTET " & f.GetType.Name)
                        f.Close()
                        If Not f.IsDisposed AndAlso f.Visible Then f.Hide()
                    End If
                    Continue For
                End If
                Dim Skript = _Skripte(i).Value
                _Skripte.RemoveAt(i)
                _Gesehen.Add(f)
                _im_Tick = True
                ' Run from the message loop, not inside the tick, so that the timer keeps
                ' answering the message boxes the script's clicks open.
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    Try
                                                        Skript(f)
                                                    Catch ex As Exception
                                                        Meldungen.Add("SKRIPTFEHLER " & ex.ToString)
                                                    Finally
                                                        _im_Tick = False
                                                        If Not f.IsDisposed Then f.Close()
                                                        If Not f.IsDisposed AndAlso f.Visible Then
                                                            Meldungen.Add("NICHT GESCHLOSSEN " & f.GetType.Name)
                                                            f.Hide()
                                                        End If
                                                        ' A dialog the program keeps (myfrmParameter) is driven again when it shows again.
                                                        _Gesehen.Remove(f)
                                                    End Try
                                                End Sub))
            Next
            ' The program's input box is a control on an overlay form.
            If Not _im_Tick AndAlso Eingaben.Count > 0 Then
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    For Each c As Control In f.Controls
                        If TypeOf c Is ctrlInputbox AndAlso Not _Gesehen.Contains(f) Then
                            _Gesehen.Add(f)
                            Dim Box = DirectCast(c, ctrlInputbox)
                            Element(Of TextBox)(Box, "TextBox1").Text = Eingaben.Dequeue
                            Box.BeginInvoke(New MethodInvoker(Sub() Rufe(Box, "cmdOK_Click", Nothing, EventArgs.Empty)))
                        End If
                    Next
                Next
            End If
        End Sub

        ''' <summary>Texts for the next input boxes, in order.</summary>
        Friend Eingaben As New Queue(Of String)

        ''' <summary>A control or field of a form, by its name in the code.</summary>
        Friend Function Element(Of T)(Ziel As Object, Name As String) As T
            Dim ty = Ziel.GetType
            Do While ty IsNot Nothing
                Dim p = ty.GetProperty(Name, BF Or BindingFlags.DeclaredOnly)
                If p IsNot Nothing AndAlso p.GetIndexParameters.Length = 0 Then Return CType(p.GetValue(Ziel), T)
                Dim fi = ty.GetField(Name, BF Or BindingFlags.DeclaredOnly)
                If fi IsNot Nothing Then Return CType(fi.GetValue(Ziel), T)
                fi = ty.GetField("_" & Name, BF Or BindingFlags.DeclaredOnly)
                If fi IsNot Nothing Then Return CType(fi.GetValue(Ziel), T)
                ty = ty.BaseType
            Loop
            Throw New MissingMemberException(Ziel.GetType.Name, Name)
        End Function

        ''' <summary>Calls a (private) method of the program, as the user's click would.</summary>
        Friend Function Rufe(Ziel As Object, Name As String, ParamArray Args() As Object) As Object
            Dim ty = If(TypeOf Ziel Is Type, DirectCast(Ziel, Type), Ziel.GetType)
            Dim Obj = If(TypeOf Ziel Is Type, Nothing, Ziel)
            Do While ty IsNot Nothing
                For Each m In ty.GetMethods(BF Or BindingFlags.DeclaredOnly)
                    If m.Name = Name AndAlso m.GetParameters.Length = If(Args, {}).Length Then
                        Try
                            Return m.Invoke(Obj, Args)
                        Catch ex As TargetInvocationException
                            Throw ex.InnerException
                        End Try
                    End If
                Next
                ty = ty.BaseType
            Loop
            Throw New MissingMethodException(Ziel.GetType.Name, Name)
        End Function

        ''' <summary>Chooses a tile of the main menu as the user's tap does.</summary>
        Friend Sub Menü(Seite As Integer, Punkt As Integer)
            Dim Menu = Element(Of Object)(Globale_Objekte.myfrmMain, "CtrlMenü1")
            Menu.GetType.GetField("_GrafikMenü", BF).SetValue(Menu, DataGridViewTriState.True)
            Menu.GetType.GetField("_Hauptmenüpunkt_Index", BF).SetValue(Menu, Seite)
            Menu.GetType.GetField("_Grafikmenü_gewählter_Menüpunkt", BF).SetValue(Menu, Punkt)
            Rufe(Menu, "AdvancedList1_DoubleClick", Nothing, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' A new project through frmMain's "neu" and the settings' OK, in the local position system
        ''' (LST 0, no scale), and, when lines are given, their points imported from a CSV file
        ''' (PNR,Y,X,Z) through the menu's "Projekt importieren".
        ''' </summary>
        Friend Sub Projekt_anlegen(Name As String, ParamArray CSV_Zeilen() As String)
            UI(Sub()
                   Leeren()
                   Eingaben.Enqueue(Name)
                   Bei(Of frmParameter)(Sub(f)
                                            Dim LST = Element(Of Object)(f, "cmbLST")
                                            For i = 0 To LST.Items.Length - 1
                                                If LST.Items(i).ToString = "0" Then LST.SelectedIndex = i
                                            Next
                                            Rufe(f, "cmbLST_Changed", LST, New Renvaren.Controls.DetailView.ItemEventArgs)
                                            Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                                        End Sub)
                   Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_neu_Click", Nothing, EventArgs.Empty)
               End Sub)
            If CSV_Zeilen.Length > 0 Then Importieren(Name, CSV_Zeilen)
            Dim Fehler = Meldungen.Where(Function(m) m.StartsWith("SKRIPTFEHLER") OrElse m.StartsWith("UNERWARTET") OrElse m.StartsWith("AUSNAHME")).ToList
            If Fehler.Count > 0 OrElse Globale_Objekte.Projektname <> Name Then Throw New Exception("Projekt '" & Name & "': " & String.Join(" | ", Meldungen))
            Leeren()
        End Sub

        ''' <summary>Imports the lines as a CSV file through the menu's "Projekt importieren".</summary>
        Friend Sub Importieren(Name As String, CSV_Zeilen() As String)
            Dim Datei = Path.Combine(Ordner, Name & ".csv")
            File.WriteAllLines(Datei, CSV_Zeilen)
            UI(Sub()
                   Bei(Of frmDatenaustausch)(Sub(f)
                                                 Element(Of Object)(f, "cmbDatenaustauschTyp").SelectedIndex = 2
                                                 Element(Of Object)(f, "txtAustauschdatei").Tag = Datei
                                                 Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                                             End Sub)
                   Menü(1, 4)
               End Sub)
        End Sub

        ''' <summary>A detail-view item's entry, then its LostFocus as leaving the field does.</summary>
        Friend Sub Eingabe(Form As Object, Feld As String, Wert As Object)
            Dim Item = Element(Of Object)(Form, Feld)
            Item.Value = Wert
            Item.OnLostFocus(Item, New Renvaren.Controls.DetailView.ItemEventArgs)
        End Sub

        ''' <summary>Clicks a detail-view link or button item.</summary>
        Friend Sub Klick(Form As Object, Handler As String)
            Rufe(Form, Handler, Element(Of Object)(Form, Handler.Substring(0, Handler.LastIndexOf("_"c))), New Renvaren.Controls.DetailView.ItemEventArgs)
        End Sub
    End Module
End Namespace
