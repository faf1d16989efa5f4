Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms
Imports NorbeTia.Schnittstellen

Namespace SchnittstellenTests

    Public Class SchnittstellenTests

        <Fact>
        Public Sub TCP_senden_und_empfangen()
            ' A peer on 127.0.0.1 answers "OK 42" to "PING".
            Dim Listener As New TcpListener(IPAddress.Loopback, 0)
            Listener.Start()
            Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
            Dim Gegenstelle = Task.Run(Function()
                                           Using Client As TcpClient = Listener.AcceptTcpClient()
                                               Dim Puffer(63) As Byte
                                               Dim n As Integer = Client.GetStream.Read(Puffer, 0, Puffer.Length)
                                               Dim Antwort As Byte() = Encoding.ASCII.GetBytes("OK 42" & vbCrLf)
                                               Client.GetStream.Write(Antwort, 0, Antwort.Length)
                                               Threading.Thread.Sleep(200)
                                               Return Encoding.ASCII.GetString(Puffer, 0, n)
                                           End Using
                                       End Function)
            Dim TCP As New Schnittstelle_TCP_IP
            Try
                Assert.True(TCP.Öffnen("127.0.0.1", Port))
                Assert.True(TCP.Sende_Daten("PING" & vbCrLf, 2000))
                Dim Daten As String = Nothing
                Assert.True(TCP.Empfange_Daten(Daten, -1, 2000))
                Assert.Equal("OK 42" & vbCrLf, Daten)
                Assert.Equal("PING" & vbCrLf, Gegenstelle.Result)
            Finally
                TCP.Schließen()
                Listener.Stop()
            End Try
        End Sub

        <Fact>
        Public Sub TCP_ohne_Gegenstelle()
            ' A port nobody listens on: Öffnen fails and reports through NorbeTia.Basis's message event.
            Dim Listener As New TcpListener(IPAddress.Loopback, 0)
            Listener.Start()
            Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
            Listener.Stop()
            Dim Meldung As String = Nothing
            Dim Handler As NorbeTia.Basis.Funktionen.EventMessageboxEventHandler =
                Sub(text As String, b As MessageBoxButtons, d As MessageBoxDefaultButton, i As MessageBoxIcon, c As MessageBoxDefaultButton, ByRef ret As MsgBoxResult)
                    Meldung = text
                End Sub
            AddHandler NorbeTia.Basis.Funktionen.EventMessagebox, Handler
            Try
                Assert.False(New Schnittstelle_TCP_IP().Öffnen("127.0.0.1", Port))
                Assert.StartsWith("Fehler beim Öffnen der Schnittstelle (TCP/IP)!", Meldung)
            Finally
                RemoveHandler NorbeTia.Basis.Funktionen.EventMessagebox, Handler
            End Try
        End Sub

        <Fact>
        Public Sub TCP_Gegenstelle_beendet_Verbindung()
            ' The peer answers "OK" and closes the connection: the reply arrives, the next receive
            ' fails instead of reporting an empty reply as received.
            Dim Listener As New TcpListener(IPAddress.Loopback, 0)
            Listener.Start()
            Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
            Dim Gegenstelle = Task.Run(Sub()
                                           Using Client As TcpClient = Listener.AcceptTcpClient()
                                               Client.GetStream.Write(Encoding.ASCII.GetBytes("OK"), 0, 2)
                                           End Using
                                       End Sub)
            Dim TCP As New Schnittstelle_TCP_IP
            Try
                Assert.True(TCP.Öffnen("127.0.0.1", Port))
                Gegenstelle.Wait()
                Dim Daten As String = Nothing
                Assert.True(TCP.Empfange_Daten(Daten, -1, 2000))
                Assert.Equal("OK", Daten)
                Assert.False(TCP.Empfange_Daten(Daten, -1, 2000))
                Assert.Equal("", Daten)
            Finally
                TCP.Schließen()
                Listener.Stop()
            End Try
        End Sub

        <Fact>
        Public Sub TCP_Antwort_in_Teilen_bis_zum_Endzeichen()
            ' The peer sends "OK 4", then "2", 300 "A" and the line end: a receive up to LF gets
            ' the whole line.
            Dim Listener As New TcpListener(IPAddress.Loopback, 0)
            Listener.Start()
            Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
            Dim Zeile As String = "OK 42" & New String("A"c, 300) & vbCrLf
            Dim Gegenstelle = Task.Run(Sub()
                                           Using Client As TcpClient = Listener.AcceptTcpClient()
                                               Client.GetStream.Write(Encoding.ASCII.GetBytes(Zeile), 0, 4)
                                               Threading.Thread.Sleep(200)
                                               Client.GetStream.Write(Encoding.ASCII.GetBytes(Zeile), 4, Zeile.Length - 4)
                                               Threading.Thread.Sleep(500)
                                           End Using
                                       End Sub)
            Dim TCP As New Schnittstelle_TCP_IP
            Try
                Assert.True(TCP.Öffnen("127.0.0.1", Port))
                Dim Daten As String = Nothing
                Assert.True(TCP.Empfange_Daten(Daten, 10, 2000))
                Assert.Equal(Zeile, Daten)
            Finally
                TCP.Schließen()
                Listener.Stop()
            End Try
        End Sub

    End Class

End Namespace
