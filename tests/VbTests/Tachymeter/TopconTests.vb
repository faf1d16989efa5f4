Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports NorbeTia.Tachymeter

Namespace TachymeterTests

    ''' <summary>
    ''' A TOPCON-like total station on 127.0.0.1:50000. Each request line (ended by ETX CR LF) that
    ''' starts with a given command is answered with the given replies, each sent as its own frame
    ''' (ETX CR LF added) 200 ms apart; other requests get no answer.
    ''' </summary>
    Friend NotInheritable Class Topcon_Gegenstelle
        Implements IDisposable

        Private ReadOnly _Listener As New TcpListener(IPAddress.Loopback, 50000)

        Public Sub New(Antworten As Dictionary(Of String, String()))
            _Listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
            _Listener.Start()
            Dim t As New Thread(Sub() Bedienen(Antworten)) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub Bedienen(Antworten As Dictionary(Of String, String()))
            Try
                Using Client As TcpClient = _Listener.AcceptTcpClient()
                    Dim Strom As NetworkStream = Client.GetStream()
                    Dim Puffer(1023) As Byte
                    Dim Eingang As String = String.Empty
                    Do
                        Dim n As Integer = Strom.Read(Puffer, 0, Puffer.Length)
                        If n = 0 Then Exit Do
                        Eingang &= Encoding.ASCII.GetString(Puffer, 0, n)
                        Dim Ende As Integer = Eingang.IndexOf(vbCrLf)
                        While Ende >= 0
                            Dim Anfrage As String = Eingang.Substring(0, Ende)
                            Eingang = Eingang.Substring(Ende + 2)
                            For Each Befehl As String In Antworten.Keys
                                If Anfrage.StartsWith(Befehl) Then
                                    For Each Antwort As String In Antworten(Befehl)
                                        Thread.Sleep(200)
                                        Dim Bytes As Byte() = Encoding.ASCII.GetBytes(Antwort & Chr(3) & vbCrLf)
                                        Strom.Write(Bytes, 0, Bytes.Length)
                                    Next
                                End If
                            Next
                            Ende = Eingang.IndexOf(vbCrLf)
                        End While
                    Loop
                End Using
            Catch ex As Exception
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _Listener.Stop()
        End Sub
    End Class

    Public Class TopconTests
        Implements IDisposable

        Private ReadOnly _Kultur As CultureInfo = Thread.CurrentThread.CurrentCulture
        Private ReadOnly _Handler As NorbeTia.Basis.Funktionen.EventMessageboxEventHandler =
            Sub(text As String, b As MessageBoxButtons, d As MessageBoxDefaultButton, i As MessageBoxIcon, c As MessageBoxDefaultButton, ByRef ret As MsgBoxResult)
            End Sub

        Public Sub New()
            ' GEO mobile runs with "," as decimal separator (LANG=de_DE.UTF-8).
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            AddHandler NorbeTia.Basis.Funktionen.EventMessagebox, _Handler
            Parameter.Verbindung.Verbindungsart = Parameter.Verbindung.eVerbindungsart.TCP_IP
            Parameter.Verbindung.TCP_IP_Adresse = "127.0.0.1"
            Parameter.Verbindung.TCP_IP_Port = 50000
            Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.automatisch_Einloggen) = "0"
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            RemoveHandler NorbeTia.Basis.Funktionen.EventMessagebox, _Handler
            Tachymeter_Basis.Schnittstelle_TCP_IP.Schließen()
            Thread.CurrentThread.CurrentCulture = _Kultur
        End Sub

        <Fact>
        Public Sub PS_Prismenmessung_speichert_Prismenkonstante_in_Metern()
            ' Prism measurement with the prism chosen from the program's prism list, whose constant
            ' is stored with a point ("0.0175" m): the instrument gets ZP1+18 (mm), and the
            ' measurement keeps 0.0175 m as its prism constant.
            Parameter.Prismenliste_aus_XML = New List(Of Parameter.Prisma_aus_XML) From {
                New Parameter.Prisma_aus_XML With {.Bezeichnung = "Miniprisma", .Additionskonstante = "0.0175"}}
            Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.gewähltes_Prisma) = "miniprisma"
            Dim Antworten As New Dictionary(Of String, String()) From {
                {"ZP1+18", {Chr(6) & "006"}},
                {"C10", {Chr(6) & "006", "Q0000123456m09512345012345678g"}}}
            Using Gegenstelle As New Topcon_Gegenstelle(Antworten)
                Dim R, S, Z As Double
                Assert.True(New TOPCON_PS().Messen(Parameter.Messmodus.IR_Standard_I, R, S, Z))
                Assert.Equal(12.3456, S, 10)
                Assert.Equal(0.0175, Globale_Objekte.Tachymeter_letzte_Messung_Prismenkonstante, 10)
            End Using
        End Sub

        <Fact>
        Public Sub GTS_Messung_ohne_Datenzeile_schlägt_fehl()
            ' The instrument acknowledges the measuring command C067 but never sends the data line:
            ' after the 25 s wait the measurement fails instead of giving a point with all zeros.
            Using Gegenstelle As New Topcon_Gegenstelle(New Dictionary(Of String, String()) From {{"C067", {Chr(6) & "006"}}})
                Dim R, S, Z As Double
                Assert.False(New TOPCON_GTS().Messen(Parameter.Messmodus.aktueller_Modus, R, S, Z))
            End Using
        End Sub

    End Class

End Namespace
