Imports System.Diagnostics
Imports System.Security.Cryptography
Imports System.Text

Namespace SoftlockTests

    Public Class SoftlockTests
        Implements IDisposable

        Private ReadOnly Ordner As String = Path.Combine(Path.GetTempPath(), "softlock_" & Guid.NewGuid().ToString("N"))

        Public Sub New()
            Directory.CreateDirectory(Path.Combine(Ordner, "home"))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Directory.Delete(Ordner, True)
        End Sub

        Private Shared Function Hex(Daten As Byte()) As String
            Return String.Concat(Daten.Select(Function(b) b.ToString("X2")))
        End Function

        ' Softlock.exe silent, twice, as GalriZo starts it: the file beside the exe holds the MD5 of the
        ' device ID (the SHA-1 of this machine's ID, as coredll's GetDeviceUniqueID gives it), the
        ' device name and the owner, and the ID is the same on both runs.
        <Fact>
        Public Sub Softlock_schreibt_Fingerabdruck_mit_gleicher_Geraete_ID()
            For Each Datei In {"Softlock.exe", "Softlock.exe.config", "libnorbetia_host.so"}
                File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Datei), Path.Combine(Ordner, Datei))
            Next
            Dim MaschinenID As String = File.ReadAllText("/etc/machine-id").Trim()
            Dim Erwartet As String
            Using sha1 As SHA1 = SHA1.Create(), md5 As MD5 = MD5.Create()
                Erwartet = Hex(md5.ComputeHash(Encoding.UTF8.GetBytes(Hex(sha1.ComputeHash(Encoding.UTF8.GetBytes(MaschinenID))))))
            End Using
            Dim gid As String = Path.Combine(Ordner, "Softlock_" & Environment.MachineName & ".gid")

            For Lauf = 1 To 2
                Dim psi As New ProcessStartInfo("mono", "Softlock.exe silent") With {.WorkingDirectory = Ordner, .UseShellExecute = False}
                psi.EnvironmentVariables("HOME") = Path.Combine(Ordner, "home")
                Using p = Process.Start(psi)
                    Assert.True(p.WaitForExit(60000))
                    Assert.Equal(0, p.ExitCode)
                End Using
                Dim Zeilen = File.ReadAllText(gid, Encoding.UTF8).Split({Environment.NewLine}, StringSplitOptions.None)
                Assert.Equal(5, Zeilen.Length)
                Assert.Equal(Erwartet, Zeilen(0))
                Assert.Equal(Environment.MachineName, Zeilen(2))
                Assert.Equal(Environment.UserName, Zeilen(4))
            Next
        End Sub

        ' A licence file whose signature was not made with the key in the code is refused.
        <Fact>
        Public Sub Lizenz_mit_fremder_Signatur_wird_abgelehnt()
            Dim Xml As String = "<?xml version=""1.0""?><Lizenz><Büroname>Testbüro</Büroname><Modul_GEOINT>Vollversion</Modul_GEOINT></Lizenz>"
            Dim Signatur(127) As Byte
            For i = 0 To Signatur.Length - 1
                Signatur(i) = CByte(i Mod 7 + 1)
            Next
            Dim Datei As String = Path.Combine(Ordner, "test.gslic")
            File.WriteAllText(Datei, "lizenz=" & Convert.ToBase64String(Encoding.UTF8.GetBytes(Xml)) & Environment.NewLine &
                                     "signatur=" & Convert.ToBase64String(Signatur) & Environment.NewLine, Encoding.UTF8)

            Assert.Null(Global.Softlock.Lizenz.Laden(Datei))
        End Sub

    End Class

End Namespace
