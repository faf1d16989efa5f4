Imports System.Diagnostics
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Namespace LiveUpdateTests

    ''' <summary>
    ''' Runs "NorbeTia Tablet Update.exe silent" (as GalriZo starts it) in a folder of its own. Its
    ''' proxy.ini (its keys capitalised: they are read ignoring case) points at a proxy on 127.0.0.1
    ''' that this test runs: it answers the CONNECT for the update server with TLS under a
    ''' certificate from a CA of the test (trusted only in the child's own HOME) and serves
    ''' Version.txt and glu5.xex.
    ''' </summary>
    Public Class LiveUpdateTests
        Implements IDisposable

        Private Const Server As String = "/dl/glu5/LiveUpdate/"
        Private ReadOnly Ordner As String = Path.Combine(Path.GetTempPath(), "liveupdate_" & Guid.NewGuid().ToString("N"))
        Private ReadOnly Programmordner As String = Path.Combine(Ordner, "run")
        Private ReadOnly Anfragen As New List(Of String)
        Private ReadOnly Dateien As New Dictionary(Of String, Byte())
        Private ReadOnly Listener As New TcpListener(IPAddress.Loopback, 0)
        Private Zertifikat As X509Certificate2
        Private Kind As Process

        Public Sub New()
            Directory.CreateDirectory(Path.Combine(Programmordner, "Programm"))
            Directory.CreateDirectory(Path.Combine(Ordner, "home"))
            Dim Bin As String = AppDomain.CurrentDomain.BaseDirectory
            For Each Datei In {"NorbeTia Tablet Update.exe", "NorbeTia Tablet Update.exe.config", "libnorbetia_host.so", "INIFileParser.dll"}.
                              Concat(Directory.GetFiles(Bin, "System.*.dll").Select(Function(d) Path.GetFileName(d)))
                File.Copy(Path.Combine(Bin, Datei), Path.Combine(Programmordner, Datei))
            Next

            ' Test CA and server certificate for www.updates.example; the CA goes into the child's HOME.
            Ausführen("openssl", "req -x509 -newkey rsa:2048 -nodes -keyout ca.key -out ca.pem -days 2 -subj ""/CN=LiveUpdate Test CA"" -addext ""basicConstraints=critical,CA:TRUE"" -addext ""keyUsage=critical,keyCertSign,cRLSign""")
            Ausführen("openssl", "req -newkey rsa:2048 -nodes -keyout srv.key -out srv.csr -subj ""/CN=www.updates.example""")
            File.WriteAllText(Path.Combine(Ordner, "ext.cnf"), "subjectAltName=DNS:www.updates.example" & vbLf & "extendedKeyUsage=serverAuth" & vbLf)
            Ausführen("openssl", "x509 -req -in srv.csr -CA ca.pem -CAkey ca.key -CAcreateserial -out srv.pem -days 2 -extfile ext.cnf")
            Ausführen("openssl", "pkcs12 -export -out srv.pfx -inkey srv.key -in srv.pem -passout pass:test -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1")
            Ausführen("cert-sync", "--user ca.pem")
            Zertifikat = New X509Certificate2(Path.Combine(Ordner, "srv.pfx"), "test")

            Listener.Start()
            Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
            File.WriteAllText(Path.Combine(Programmordner, "proxy.ini"), "[Proxy]" & vbLf & "Adresse=127.0.0.1" & vbLf & "Port=" & Port & vbLf)
            Dim Annehmen As New Threading.Thread(AddressOf Proxy) With {.IsBackground = True}
            Annehmen.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Kind IsNot Nothing AndAlso Not Kind.HasExited Then Kind.Kill()
            Listener.Stop()
            Directory.Delete(Ordner, True)
        End Sub

        Private Sub Ausführen(Programm As String, Argumente As String)
            Dim psi As New ProcessStartInfo(Programm, Argumente) With {.WorkingDirectory = Ordner, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            psi.EnvironmentVariables("HOME") = Path.Combine(Ordner, "home")
            Using p = Process.Start(psi)
                p.StandardOutput.ReadToEnd()
                Dim Fehler = p.StandardError.ReadToEnd()
                p.WaitForExit()
                Assert.True(p.ExitCode = 0, Programm & " " & Argumente & ": " & Fehler)
            End Using
        End Sub

        Private Sub Proxy()
            Try
                While True
                    Dim Client = Listener.AcceptTcpClient()
                    Dim t As New Threading.Thread(Sub() Verbindung(Client)) With {.IsBackground = True}
                    t.Start()
                End While
            Catch ex As SocketException
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        Private Shared Function Kopf_lesen(s As Stream) As String
            Dim sb As New StringBuilder()
            Do
                Dim b = s.ReadByte()
                If b < 0 Then Return Nothing
                sb.Append(ChrW(b))
            Loop Until sb.ToString().EndsWith(vbCrLf & vbCrLf)
            Return sb.ToString()
        End Function

        Private Sub Verbindung(Client As TcpClient)
            Try
                Using Netz = Client.GetStream()
                    Dim Kopf = Kopf_lesen(Netz)
                    If Kopf Is Nothing OrElse Not Kopf.StartsWith("CONNECT www.updates.example:443 ") Then Return
                    Dim Antwort = Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    Netz.Write(Antwort, 0, Antwort.Length)
                    Using Tls As New SslStream(Netz)
                        Tls.AuthenticateAsServer(Zertifikat, False, System.Security.Authentication.SslProtocols.Tls12, False)
                        Do
                            Kopf = Kopf_lesen(Tls)
                            If Kopf Is Nothing Then Return
                            Dim Pfad = Kopf.Split(" "c)(1)
                            SyncLock Anfragen
                                Anfragen.Add(Pfad)
                            End SyncLock
                            Dim Inhalt As Byte() = Nothing
                            Dim Status = If(Dateien.TryGetValue(Pfad, Inhalt), "200 OK", "404 Not Found")
                            If Inhalt Is Nothing Then Inhalt = New Byte() {}
                            Antwort = Encoding.ASCII.GetBytes("HTTP/1.1 " & Status & vbCrLf & "Content-Length: " & Inhalt.Length & vbCrLf & vbCrLf)
                            Tls.Write(Antwort, 0, Antwort.Length)
                            Tls.Write(Inhalt, 0, Inhalt.Length)
                            Tls.Flush()
                        Loop
                    End Using
                End Using
                Client.Close()
            Catch ex As IOException
            Catch ex As System.Security.Authentication.AuthenticationException
            End Try
        End Sub

        Private Function Starten() As Process
            Dim psi As New ProcessStartInfo("mono", """NorbeTia Tablet Update.exe"" silent") With {.WorkingDirectory = Programmordner, .UseShellExecute = False}
            psi.EnvironmentVariables("HOME") = Path.Combine(Ordner, "home")
            Kind = Process.Start(psi)
            Return Kind
        End Function

        Private Function Anfragenliste() As String()
            SyncLock Anfragen
                Return Anfragen.ToArray()
            End SyncLock
        End Function

#Region "Window titles on the X display (the program's message boxes)"
        <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(Name As IntPtr) As IntPtr
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XDefaultRootWindow(Display As IntPtr) As IntPtr
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XQueryTree(Display As IntPtr, w As IntPtr, ByRef Root As IntPtr, ByRef Parent As IntPtr, ByRef Children As IntPtr, ByRef n As Integer) As Integer
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XFetchName(Display As IntPtr, w As IntPtr, ByRef Name As IntPtr) As Integer
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XFree(p As IntPtr) As Integer
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(Display As IntPtr) As Integer
        End Function

        Private Shared Function Fenstertitel() As List(Of String)
            Dim Titel As New List(Of String)
            Dim d = XOpenDisplay(IntPtr.Zero)
            If d = IntPtr.Zero Then Return Titel
            Dim Root, Parent, Children As IntPtr, n As Integer
            If XQueryTree(d, XDefaultRootWindow(d), Root, Parent, Children, n) <> 0 Then
                For i = 0 To n - 1
                    Dim Name As IntPtr
                    If XFetchName(d, Marshal.ReadIntPtr(Children, i * IntPtr.Size), Name) <> 0 AndAlso Name <> IntPtr.Zero Then
                        Titel.Add(Marshal.PtrToStringAnsi(Name))
                        XFree(Name)
                    End If
                Next
                If Children <> IntPtr.Zero Then XFree(Children)
            End If
            XCloseDisplay(d)
            Return Titel
        End Function

        ''' <summary>Waits until the child shows a window with this title.</summary>
        Private Function Meldung_erscheint(Titel As String) As Boolean
            Dim Uhr = Stopwatch.StartNew()
            While Uhr.ElapsedMilliseconds < 60000 AndAlso Not Kind.HasExited
                If Fenstertitel().Contains(Titel) Then Return True
                Threading.Thread.Sleep(200)
            End While
            Return False
        End Function
#End Region

        ' A newer version on the server: the update downloads glu5.xex, saves it as glu5.exe and starts
        ' it with "prog=geointtab", then ends.
        <Fact>
        Public Sub Neuere_Version_wird_geladen_und_gestartet()
            File.WriteAllText(Path.Combine(Programmordner, "Programm", "Ver_1.0.0.0"), "")
            Dim glu5 As String = Path.Combine(Ordner, "glu5.xex")
            Using Compiler As New Microsoft.CSharp.CSharpCodeProvider()
                Dim Ergebnis = Compiler.CompileAssemblyFromSource(
                    New CodeDom.Compiler.CompilerParameters() With {.GenerateExecutable = True, .OutputAssembly = glu5},
                    "class Glu5 { static void Main(string[] a) { System.IO.File.WriteAllText(""glu5_ran.txt"", string.Join("" "", a)); } }")
                Assert.False(Ergebnis.Errors.HasErrors)
            End Using
            Dateien(Server & "GEOINTTablet/Version.txt") = Encoding.ASCII.GetBytes("1.2.0.0")
            Dateien(Server & "glu5.xex") = File.ReadAllBytes(glu5)

            Assert.True(Starten().WaitForExit(60000))

            Assert.Equal(File.ReadAllBytes(glu5), File.ReadAllBytes(Path.Combine(Programmordner, "glu5.exe")))
            Dim Marke As String = Path.Combine(Programmordner, "glu5_ran.txt")
            Dim Uhr = Stopwatch.StartNew()
            ' The file exists a moment before glu5 has written it.
            While (Not File.Exists(Marke) OrElse New FileInfo(Marke).Length = 0) AndAlso Uhr.ElapsedMilliseconds < 30000
                Threading.Thread.Sleep(200)
            End While
            Assert.Equal("prog=geointtab", File.ReadAllText(Marke))
            Assert.Equal({Server & "GEOINTTablet/Version.txt", Server & "GEOINTTablet/Version.txt", Server & "glu5.xex"}, Anfragenliste())
        End Sub

        ' Versions compare by number, not by text: 1.9.0.0 online is older than the installed 1.10.0.0,
        ' so nothing is loaded and the "up to date" message shows.
        <Fact>
        Public Sub Aeltere_Version_online_wird_nicht_geladen()
            File.WriteAllText(Path.Combine(Programmordner, "Programm", "Ver_1.10.0.0"), "")
            Dateien(Server & "GEOINTTablet/Version.txt") = Encoding.ASCII.GetBytes("1.9.0.0")

            Starten()

            Assert.True(Meldung_erscheint("IXRITRA Live Update"))
            Assert.Equal({Server & "GEOINTTablet/Version.txt", Server & "GEOINTTablet/Version.txt"}, Anfragenliste())
            Assert.False(File.Exists(Path.Combine(Programmordner, "glu5.exe")))
        End Sub

        ' Another product's program in the folder "Programm": the update refuses before it asks the server.
        <Fact>
        Public Sub Fremdes_Programm_im_Ordner_verhindert_das_Update()
            File.WriteAllText(Path.Combine(Programmordner, "Programm", "Ver_1.0.0.0"), "")
            File.WriteAllText(Path.Combine(Programmordner, "Programm", "Pririlor.NET.exe"), "")
            Dateien(Server & "GEOINTTablet/Version.txt") = Encoding.ASCII.GetBytes("1.2.0.0")

            Starten()

            Assert.True(Meldung_erscheint("IXRITRA"))
            Assert.Empty(Anfragenliste())
            Assert.False(File.Exists(Path.Combine(Programmordner, "glu5.exe")))
        End Sub

    End Class

End Namespace
