Imports System.Diagnostics

Namespace TodayScreenTests

    ''' <summary>
    ''' A tap on the Today-screen item, on a device without NorbeTia and on one with it. The item
    ''' searches the whole device from its root, so the tap runs in a root of its own (a mount
    ''' namespace with /usr, /etc, /dev, a fresh /proc and the X socket, through unshare and chroot),
    ''' hosted by a small program that puts the item on a form, taps it, reports the message box's
    ''' text and waits for the programs that the tap started.
    ''' </summary>
    Public Class TodayScreenTests
        Implements IDisposable

        Private ReadOnly Ordner As String = Path.Combine(Path.GetTempPath(), "today_" & Guid.NewGuid().ToString("N"))

        Private Const Host As String =
            "using System; using System.Reflection; using System.Windows.Forms;" & vbLf &
            "class TapHost { [STAThread] static void Main(string[] a) {" & vbLf &
            "  var item = (Control)Activator.CreateInstance(Assembly.LoadFrom(a[0]).GetType(""NorbeTia_TodayScreen.UserControl1""));" & vbLf &
            "  var host = new Form(); host.Controls.Add(item); host.Show();" & vbLf &
            "  var t = new Timer { Interval = 100 };" & vbLf &
            "  t.Tick += (s, e) => { foreach (Form f in Application.OpenForms) { var fi = f.GetType().GetField(""msgbox_text"", BindingFlags.NonPublic | BindingFlags.Instance);" & vbLf &
            "    if (fi != null) { Console.WriteLine(""MSG:"" + fi.GetValue(f)); t.Stop(); f.Close(); return; } } };" & vbLf &
            "  t.Start();" & vbLf &
            "  typeof(Control).GetMethod(""OnClick"", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(item, new object[] { EventArgs.Empty });" & vbLf &
            "  foreach (var p in System.Diagnostics.Process.GetProcesses()) if (p.Id != System.Diagnostics.Process.GetCurrentProcess().Id) p.WaitForExit();" & vbLf &
            "} }"

        Public Sub Dispose() Implements IDisposable.Dispose
            Directory.Delete(Ordner, True)
        End Sub

        ''' <summary>Taps the item in its own root, whose folder /app holds the item and its host, and
        ''' the files that <paramref name="Anlegen"/> puts there; returns the host's output.</summary>
        Private Function Tippen(Anlegen As Action(Of String)) As String
            Dim Wurzel As String = Path.Combine(Ordner, "root")
            For Each d In {"usr", "etc", "dev", "proc", "tmp/.X11-unix", "app"}
                Directory.CreateDirectory(Path.Combine(Wurzel, d))
            Next
            Dim Bin As String = AppDomain.CurrentDomain.BaseDirectory
            For Each Datei In {"NorbeTia_TodayScreen.dll", "ChrisTec.WindowsMobile.TodayScreen.dll"}.Concat(Directory.GetFiles(Bin, "System.*.dll").Select(Function(d) Path.GetFileName(d)))
                File.Copy(Path.Combine(Bin, Datei), Path.Combine(Wurzel, "app", Datei))
            Next
            Using Compiler As New Microsoft.CSharp.CSharpCodeProvider()
                Dim Parameter As New CodeDom.Compiler.CompilerParameters({"System.dll", "System.Windows.Forms.dll"}) With {.GenerateExecutable = True, .OutputAssembly = Path.Combine(Wurzel, "app", "TapHost.exe")}
                Assert.False(Compiler.CompileAssemblyFromSource(Parameter, Host).Errors.HasErrors)
            End Using
            Anlegen(Path.Combine(Wurzel, "app"))
            Dim Xauth As String = Environment.GetEnvironmentVariable("XAUTHORITY")
            If Not String.IsNullOrEmpty(Xauth) AndAlso File.Exists(Xauth) Then File.Copy(Xauth, Path.Combine(Wurzel, "tmp", "xauth"))
            Dim Skript As String = Path.Combine(Ordner, "tap.sh")
            File.WriteAllText(Skript,
                "R=""" & Wurzel & """" & vbLf &
                "cd ""$R"" && ln -s usr/bin bin && ln -s usr/lib lib && ln -s usr/lib64 lib64 && ln -s usr/sbin sbin" & vbLf &
                "exec unshare -rm --pid --fork sh -c 'mount --rbind /usr usr && mount --rbind /etc etc && mount --rbind /dev dev && " &
                "mount --bind /tmp/.X11-unix tmp/.X11-unix && mount -t proc proc proc && " &
                "XAUTHORITY=/tmp/xauth HOME=/tmp exec chroot . /usr/bin/mono /app/TapHost.exe /app/NorbeTia_TodayScreen.dll'" & vbLf)

            Dim psi As New ProcessStartInfo("sh", """" & Skript & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Dim Ausgabe As String
            Using p = Process.Start(psi)
                Ausgabe = p.StandardOutput.ReadToEnd()
                Assert.True(p.WaitForExit(120000))
            End Using
            Return Ausgabe
        End Function

        <Fact>
        Public Sub Tippen_ohne_installiertes_NorbeTia_endet_mit_Meldung()
            Assert.Contains("MSG:NorbeTia nicht gefunden!", Tippen(Sub(App) Return))
        End Sub

        ' The launcher beside "geo mobile.exe", under the file name the build gives it (010), here
        ' a program that notes its start.
        <Fact>
        Public Sub Tippen_startet_den_Starter_neben_geo_mobile()
            Dim Starter As String = Path.GetFileName(GetType(Global.Start.frmSplash).Assembly.Location)
            Dim Ausgabe = Tippen(Sub(App)
                                     File.WriteAllText(Path.Combine(App, "geo mobile.exe"), "")
                                     Using Compiler As New Microsoft.CSharp.CSharpCodeProvider()
                                         Dim Parameter As New CodeDom.Compiler.CompilerParameters() With {.GenerateExecutable = True, .OutputAssembly = Path.Combine(App, Starter)}
                                         Assert.False(Compiler.CompileAssemblyFromSource(Parameter, "class S { static void Main() { System.IO.File.WriteAllText(""/tmp/gestartet"", ""ja""); } }").Errors.HasErrors)
                                     End Using
                                 End Sub)
            Assert.DoesNotContain("MSG:", Ausgabe)
            Assert.Equal("ja", File.ReadAllText(Path.Combine(Ordner, "root", "tmp", "gestartet")))
        End Sub

    End Class

End Namespace
