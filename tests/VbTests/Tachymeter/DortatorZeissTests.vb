Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports NorbeTia.Tachymeter

Namespace TachymeterTests

    ''' <summary>
    ''' A total station on 127.0.0.1:50000 that answers each request line (ended by CR LF) with the
    ''' reply given for it, sent in parts split at "|" with 100 ms between them, and stays silent on
    ''' any other request.
    ''' </summary>
    Friend NotInheritable Class Zeilen_Gegenstelle
        Implements IDisposable

        Private ReadOnly _Listener As New TcpListener(IPAddress.Loopback, 50000)
        Public ReadOnly Anfragen As New List(Of String)

        Public Sub New(Antworten As Dictionary(Of String, String))
            _Listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
            _Listener.Start()
            Dim t As New Thread(
                Sub()
                    Try
                        Using Client As TcpClient = _Listener.AcceptTcpClient()
                            Dim Strom As NetworkStream = Client.GetStream()
                            Dim Puffer(1023) As Byte
                            Dim Eingang As String = String.Empty
                            Do
                                Dim n As Integer = Strom.Read(Puffer, 0, Puffer.Length)
                                If n = 0 Then Exit Do
                                Eingang &= Encoding.ASCII.GetString(Puffer, 0, n)
                                While Eingang.Contains(vbCrLf)
                                    Dim Anfrage As String = Eingang.Substring(0, Eingang.IndexOf(vbCrLf))
                                    Eingang = Eingang.Substring(Anfrage.Length + 2)
                                    SyncLock Anfragen
                                        Anfragen.Add(Anfrage)
                                    End SyncLock
                                    Dim Antwort As String = Nothing
                                    If Antworten.TryGetValue(Anfrage, Antwort) Then
                                        For Each Teil As String In Antwort.Split("|"c)
                                            Dim Bytes As Byte() = Encoding.ASCII.GetBytes(Teil & vbCrLf)
                                            Strom.Write(Bytes, 0, Bytes.Length)
                                            Thread.Sleep(100)
                                        Next
                                    End If
                                End While
                            Loop
                        End Using
                    Catch ex As Exception
                    End Try
                End Sub) With {.IsBackground = True}
            t.Start()
        End Sub

        Public Function Erhalten(Anfrage As String) As Boolean
            SyncLock Anfragen
                Return Anfragen.Contains(Anfrage)
            End SyncLock
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _Listener.Stop()
        End Sub
    End Class

    Public Class DortatorZeissTests
        Implements IDisposable

        Private ReadOnly _Kultur As CultureInfo = Thread.CurrentThread.CurrentCulture

        Public Sub New()
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            Parameter.Verbindung.Verbindungsart = Parameter.Verbindung.eVerbindungsart.TCP_IP
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tachymeter_Basis.Schnittstelle_TCP_IP.Schließen()
            Thread.CurrentThread.CurrentCulture = _Kultur
        End Sub

        <Fact>
        Public Sub Dortator_Tracking_ausschalten_wartet_auf_Ende()
            ' Tracking to a locked prism, then switched off. Like GEO mobile's main form, the status
            ' messages that the tracking thread raises are Invoked on the UI thread (here bounded to
            ' 5 s). Switching off returns only after the thread has sent *Q and restored the lock,
            ' and it keeps the UI thread serving those messages meanwhile.
            Dim Antworten As New Dictionary(Of String, String) From {
                {"*ST1", "5,0,0"}, {"*ST0", Chr(6)}, {"Xe", Chr(6)}, {"*PG", "PG0,0,0"}, {"*TBON", Chr(6)},
                {Chr(17), "000123451000000 2000000"}, {"*Q", Chr(6)}, {"*SJ3 0,1,9999,,,,", Chr(6) & "|OK"}}
            Dim UI As New Control() : UI.CreateControl()
            Dim blockiert As Boolean = False
            Dim Handler As NorbeTia.Basis.Funktionen.EventHinweisMitTimeoutAnzeigenEventHandler =
                Sub(h, t, i, a, n)
                    If UI.InvokeRequired AndAlso Not UI.BeginInvoke(New MethodInvoker(AddressOf UI.Refresh)).AsyncWaitHandle.WaitOne(5000) Then blockiert = True
                End Sub
            AddHandler NorbeTia.Basis.Funktionen.EventHinweisMitTimeoutAnzeigen, Handler
            Try
                Using Gegenstelle As New Zeilen_Gegenstelle(Antworten)
                    Dim Treiber As Tachymeter_Basis = Tachymeter_Basis.getTachymetertreiber(Tachymeter_Basis.eTachymetertypen.Dortator_DX_IX_SRX)
                    Assert.True(Treiber.Trackingmodus_einschalten())
                    Assert.Equal(12.345, Treiber.Trackingmodus_S, 10)
                    Treiber.Trackingmodus_ausschalten()
                    Assert.True(Gegenstelle.Erhalten("*Q"))
                    Assert.True(Gegenstelle.Erhalten("*SJ3 0,1,9999,,,,"))
                    Assert.False(blockiert)
                End Using
            Finally
                RemoveHandler NorbeTia.Basis.Funktionen.EventHinweisMitTimeoutAnzeigen, Handler
                UI.Dispose()
            End Try
        End Sub

        <Fact>
        Public Sub Dortator_Set_Winkelmessung_ohne_Antwort()
            ' Angle measurement with a Set A/B that does not answer: a failure, not zero angles.
            Using Gegenstelle As New Zeilen_Gegenstelle(New Dictionary(Of String, String))
                Dim Treiber As Tachymeter_Basis = Tachymeter_Basis.getTachymetertreiber(Tachymeter_Basis.eTachymetertypen.Dortator_Set_AB)
                Dim R, S, Z As Double
                Assert.False(Treiber.Messen(Parameter.Messmodus.Winkel_W, R, S, Z))
            End Using
        End Sub

        <Fact>
        Public Sub Geodimeter_ohne_Ziel_gibt_auf()
            ' IR measurement while the instrument keeps replying with distance 0 (no target): after
            ' the 25 s of polling, Messen fails with zeroed values instead of polling forever.
            Dim Antworten As New Dictionary(Of String, String) From {
                {"RGD", "0" & vbCrLf & "123.4567" & vbCrLf & "98.7654" & vbCrLf & "0.000" & vbCrLf & ">"}, {"TG", ">"}}
            Using Gegenstelle As New Zeilen_Gegenstelle(Antworten)
                Dim Treiber As Tachymeter_Basis = Tachymeter_Basis.getTachymetertreiber(Tachymeter_Basis.eTachymetertypen.Geodimeter)
                Dim R, S, Z As Double
                Dim Ergebnis As Boolean = True
                Dim Messung As New Thread(Sub() Ergebnis = Treiber.Messen(Parameter.Messmodus.IR_Standard_I, R, S, Z)) With {.IsBackground = True}
                Messung.Start()
                Assert.True(Messung.Join(60000))
                Assert.False(Ergebnis)
                Assert.Equal(0.0, R)
            End Using
        End Sub

    End Class

End Namespace
