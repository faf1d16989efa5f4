Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports NorbeTia.Tachymeter

Namespace TachymeterTests

    ''' <summary>
    ''' A total station on 127.0.0.1:50000, where the tests' connection settings point the drivers' TCP
    ''' path. It answers each request line (ended by CR LF, e.g. GeoCOM's "%R1Q,...") with the reply
    ''' given for it, sent in parts split at "|" with 100 ms between them, and stays silent on any
    ''' other request.
    ''' </summary>
    Friend NotInheritable Class Zeilen_Gegenstelle
        Implements IDisposable

        Private ReadOnly _Listener As TcpListener
        Private ReadOnly _Antworten As Dictionary(Of String, String)
        Public ReadOnly Anfragen As New List(Of String)

        Public Sub New(Antworten As Dictionary(Of String, String))
            _Antworten = Antworten
            _Listener = New TcpListener(IPAddress.Loopback, 50000)
            _Listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
            _Listener.Start()
            Dim t As New Thread(AddressOf Bedienen) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub Bedienen()
            Try
                Do
                    Dim Client As TcpClient = _Listener.AcceptTcpClient()
                    Dim t As New Thread(Sub() Sitzung(Client)) With {.IsBackground = True}
                    t.Start()
                Loop
            Catch ex As Exception
            End Try
        End Sub

        Private Sub Sitzung(Client As TcpClient)
            Try
                Using Client
                    Dim Strom As NetworkStream = Client.GetStream()
                    Dim Puffer(1023) As Byte
                    Dim Eingang As String = String.Empty
                    Do
                        Dim n As Integer = Strom.Read(Puffer, 0, Puffer.Length)
                        If n = 0 Then Exit Do
                        Eingang &= Encoding.ASCII.GetString(Puffer, 0, n)
                        Dim Ende As Integer = Eingang.IndexOf(vbCrLf)
                        While Ende >= 0
                            Dim Anfrage As String = Eingang.Substring(0, Ende).Trim(ControlChars.Lf)
                            Eingang = Eingang.Substring(Ende + 2)
                            SyncLock Anfragen
                                Anfragen.Add(Anfrage)
                            End SyncLock
                            Dim Antwort As String = Nothing
                            If _Antworten.TryGetValue(Anfrage, Antwort) Then
                                Dim Teile As String() = Antwort.Split("|"c)
                                For t = 0 To Teile.Length - 1
                                    If t > 0 Then Thread.Sleep(100)
                                    Dim Bytes As Byte() = Encoding.ASCII.GetBytes(Teile(t) & vbCrLf)
                                    Strom.Write(Bytes, 0, Bytes.Length)
                                Next
                            End If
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

    Public Class TachymeterTests
        Implements IDisposable

        Private ReadOnly _Kultur As CultureInfo = Thread.CurrentThread.CurrentCulture
        Private ReadOnly _Meldungen As New List(Of String)
        Private ReadOnly _Handler As NorbeTia.Basis.Funktionen.EventMessageboxEventHandler =
            Sub(text As String, b As MessageBoxButtons, d As MessageBoxDefaultButton, i As MessageBoxIcon, c As MessageBoxDefaultButton, ByRef ret As MsgBoxResult)
                _Meldungen.Add(text)
            End Sub

        Public Sub New()
            ' GEO mobile runs with "," as decimal separator (LANG=de_DE.UTF-8).
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
            AddHandler NorbeTia.Basis.Funktionen.EventMessagebox, _Handler
            Parameter.Verbindung.Verbindungsart = Parameter.Verbindung.eVerbindungsart.TCP_IP
            Parameter.Verbindung.TCP_IP_Adresse = "127.0.0.1"
            Parameter.Verbindung.TCP_IP_Port = 50000
            ' ATR on for prism measurements, without asking the instrument.
            Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.ALRINOR_ATR_Modus) = "1"
            ' No prism search before a measurement (a GEO mobile project switches it on).
            Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.automatisch_Einloggen) = "0"
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            RemoveHandler NorbeTia.Basis.Funktionen.EventMessagebox, _Handler
            Tachymeter_Basis.Schnittstelle_TCP_IP.Schließen()
            Thread.CurrentThread.CurrentCulture = _Kultur
        End Sub

        <Fact>
        Public Sub GeoCOM_Messung_über_TCP()
            ' Prism measurement (the polar form's "I" button) with the TPS1200 driver: angles come in
            ' radians and are turned into gon by x * 636619 / 10000, the distance is rounded to mm.
            Dim Antworten As New Dictionary(Of String, String) From {
                {"%R1Q,18005:1", "%R1P,0,0:0"},
                {"%R1Q,17019:0", "%R1P,0,0:0"},
                {"%R1Q,17009:", "%R1P,0,0:0,1"},
                {"%R1Q,17023:1", "%R1P,0,0:0,""+017.5 mm"",Mini,3"},
                {"%R1Q,2151:", "%R1P,0,0:0,+2.000000e-006"},
                {"%R1Q,17017:2", "%R1P,0,0:0,1.2345678,1.5,123.4567,0,0"}}
            Using Gegenstelle As New Zeilen_Gegenstelle(Antworten)
                Dim Treiber As Tachymeter_Basis = Tachymeter_Basis.getTachymetertreiber(Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Serie)
                Dim R, S, Z As Double
                Assert.True(Treiber.Messen(Parameter.Messmodus.Richtung_Strecke_Zenit, R, S, Z))
                Assert.Equal(78.5949, R, 10)
                Assert.Equal(95.4929, Z, 10)
                Assert.Equal(123.457, S, 10)
                Assert.Equal(0.0175, Globale_Objekte.Tachymeter_letzte_Messung_Prismenkonstante, 10)
                Assert.Equal("Mini", Globale_Objekte.Tachymeter_letzte_Messung_Prismenname)
                Assert.Equal(0.000002, Globale_Objekte.Tachymeter_letzte_Messung_PPM, 12)
                Assert.Empty(_Meldungen)
            End Using
        End Sub

        <Fact>
        Public Sub GeoCOM_Messprogramm_abgelehnt()
            ' A reflectorless measurement on an instrument that refuses that measuring program (return
            ' code 2): no distance is measured with the previous program, Messen fails and says why.
            Dim Antworten As New Dictionary(Of String, String) From {
                {"%R1Q,17019:3", "%R1P,0,0:2"},
                {"%R1Q,2151:", "%R1P,0,0:0,+2.000000e-006"},
                {"%R1Q,17017:2", "%R1P,0,0:0,1.2345678,1.5,123.4567,0,0"}}
            Using Gegenstelle As New Zeilen_Gegenstelle(Antworten)
                Dim Treiber As Tachymeter_Basis = Tachymeter_Basis.getTachymetertreiber(Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Serie)
                Dim R, S, Z As Double
                Assert.False(Treiber.Messen(Parameter.Messmodus.RL_Standard_R, R, S, Z))
                Assert.DoesNotContain("%R1Q,17017:2", Gegenstelle.Anfragen)
                Assert.Single(_Meldungen, Function(m) m.EndsWith("BAP_SetMeasPrg"))
            End Using
        End Sub

        <Fact>
        Public Sub GeoCOM_ohne_Antwort()
            ' The instrument takes the connection but never answers: PPM gives up after its 5 s and
            ' reports 0, and the driver's receive status turns False.
            Using Gegenstelle As New Zeilen_Gegenstelle(New Dictionary(Of String, String))
                Dim Treiber As Tachymeter_Basis = Tachymeter_Basis.getTachymetertreiber(Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Serie)
                Assert.Equal(0.0, Treiber.PPM())
                Assert.False(Treiber.SchnittstellenManager_empfange_Daten_letzter_Status)
                Assert.Contains("%R1Q,2151:", Gegenstelle.Anfragen)
            End Using
        End Sub

        <Fact>
        Public Sub GeoCOM_Verbindung_abgelehnt()
            ' Nobody listens on 127.0.0.1:50000: the measurement fails before anything is sent.
            Dim Treiber As Tachymeter_Basis = Tachymeter_Basis.getTachymetertreiber(Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Serie)
            Dim R, S, Z As Double
            Assert.False(Treiber.Messen(Parameter.Messmodus.Winkel_W, R, S, Z))
            Assert.False(Treiber.SchnittstellenManager_empfange_Daten_letzter_Status)
            Assert.Single(_Meldungen, Function(m) m.StartsWith("Fehler beim Öffnen der Schnittstelle (TCP/IP)!"))
        End Sub


        <Fact>
        Public Sub Brimeto_Mock_anfahren_und_messen()
            ' The SDK's mock total station through Brimeto_MOCK, its driver DLL taken from the program's
            ' lib\brasatec\Drivers. With "Sollwertabsteckung" Hz+V it turns to direction 100 gon and
            ' zenith 90 gon, then measures to the prism chosen from the program's prism list (the polar
            ' form's "I" button): the simulator lets each angle wander by at most 0.00005 degrees per
            ' half second and keeps one distance between 7.5 and 12.5 m, to which the prism constant
            ' -0.0344 m is added. 30 degrees C and 1000 hPa give 274.41 - 79.39 * 1000 / 303.16 = 12.54,
            ' so 13 ppm.
            Dim Treiber As Brimeto_TPSDK_Tachymeter = CType(Tachymeter_Basis.getTachymetertreiber(Tachymeter_Basis.eTachymetertypen.BRIMETO_Mock), Brimeto_TPSDK_Tachymeter)
            Treiber.TPSDK_Treiber_DLL = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "bin", "lib", "brasatec", "Drivers", Treiber.TPSDK_Treiber_DLL))
            Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.Sollwertabsteckung_Interpretiert) = "1"
            Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.PPM_Temperatur) = "30"
            Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.PPM_Luftdruck) = "1000"
            Parameter.Prismenliste_aus_XML = New List(Of Parameter.Prisma_aus_XML) From {
                New Parameter.Prisma_aus_XML With {.Bezeichnung = "Miniprisma", .Additionskonstante = "0.0175"},
                New Parameter.Prisma_aus_XML With {.Bezeichnung = "Rundprisma", .Additionskonstante = "-0.0344"}}
            Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.gewähltes_Prisma) = "rundprisma"
            Try
                Treiber.Anfahren(90.0, 100.0, 0)
                Assert.Null(Treiber.letzter_Fehler)
                Dim R, S, Z As Double
                Assert.True(Treiber.Messen(Parameter.Messmodus.Richtung_Strecke_Zenit, R, S, Z))
                Assert.InRange(R, 99.998, 100.002)
                Assert.InRange(Z, 89.998, 90.002)
                Assert.InRange(S, (7.4995 - 0.0344) * 1.000013, (12.5005 - 0.0344) * 1.000013)
                Assert.Equal(-0.0344, Globale_Objekte.Tachymeter_letzte_Messung_Prismenkonstante, 10)
                Assert.Equal("Rundprisma", Globale_Objekte.Tachymeter_letzte_Messung_Prismenname)
                Assert.Equal(13.0, Globale_Objekte.Tachymeter_letzte_Messung_PPM)
                Assert.Empty(_Meldungen)
            Finally
                Treiber.TachymeterVerbindung_schließen()
            End Try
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
                    Assert.Contains("*Q", Gegenstelle.Anfragen)
                    Assert.Contains("*SJ3 0,1,9999,,,,", Gegenstelle.Anfragen)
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

        <Fact>
        Public Sub TCP_Verbindung_zur_eingestellten_Adresse()
            ' An instrument on another port than 50000, as the connection settings give it: the
            ' driver opens the connection there.
            Dim Listener As New TcpListener(IPAddress.Loopback, 0)
            Listener.Start()
            Try
                Parameter.Verbindung.TCP_IP_Port = CType(Listener.LocalEndpoint, IPEndPoint).Port
                Dim Treiber As Tachymeter_Basis = Tachymeter_Basis.getTachymetertreiber(Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Serie)
                Assert.True(Treiber.SchnittstellenManager_Öffnen())
                Assert.True(Listener.Pending())
                Assert.Empty(_Meldungen)
            Finally
                Listener.Stop()
            End Try
        End Sub

        <Fact>
        Public Sub Dortator_IX_Prisma_einstellen_ohne_Reflektorabfrage()
            ' Prism measurement with a Dortator IX that gives no answer to the reflector query *PG:
            ' the selected prism's constant is set and the measurement goes on.
            Dim Antworten As New Dictionary(Of String, String) From {
                {"*/PG 0,0,", Chr(6)}, {Chr(17), "000123451000000 2000000"}}
            Parameter.Prismenliste_aus_XML = New List(Of Parameter.Prisma_aus_XML) From {
                New Parameter.Prisma_aus_XML With {.Bezeichnung = "Rundprisma", .Additionskonstante = "0"}}
            Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.gewähltes_Prisma) = "rundprisma"
            Using Gegenstelle As New Zeilen_Gegenstelle(Antworten)
                Dim Treiber As Tachymeter_Basis = Tachymeter_Basis.getTachymetertreiber(Tachymeter_Basis.eTachymetertypen.Dortator_IX_Robotik)
                Dim R, S, Z As Double
                Assert.True(Treiber.Messen(Parameter.Messmodus.IR_Standard_I, R, S, Z))
                Assert.Contains("*/PG 0,0,", Gegenstelle.Anfragen)
                Assert.Equal(12.345, S, 10)
            End Using
        End Sub

        <Fact>
        Public Sub Zeiss_CS_Winkelmessung_ohne_Strecke()
            ' The measurement is triggered on a CS instrument that records angles only: its record
            ' after "B" has Hz and V but no D. Messen succeeds with the angles and distance 0, not with
            ' the distance the caller's variable held from before.
            Dim Satz As String = New String(" "c, 51) & "Hz" & "     123.4567" & " V " & "  98.7654"
            Dim Listener As New TcpListener(IPAddress.Loopback, 50000)
            Listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
            Listener.Start()
            Dim Gegenstelle = Task.Run(Sub()
                                           Using Client As TcpClient = Listener.AcceptTcpClient()
                                               Dim Strom As NetworkStream = Client.GetStream()
                                               Strom.Write(Encoding.ASCII.GetBytes("M" & vbCrLf), 0, 3)
                                               Dim Puffer(63) As Byte
                                               Strom.Read(Puffer, 0, Puffer.Length)
                                               Dim Antwort As Byte() = Encoding.ASCII.GetBytes(Satz & vbCrLf)
                                               Strom.Write(Antwort, 0, Antwort.Length)
                                               Thread.Sleep(500)
                                           End Using
                                       End Sub)
            Try
                Dim Treiber As Tachymeter_Basis = Tachymeter_Basis.getTachymetertreiber(Tachymeter_Basis.eTachymetertypen.Zeiss_CS_Serie)
                Dim R, Z As Double
                Dim S As Double = 55.5
                Assert.True(Treiber.Messen(Parameter.Messmodus.Winkel_W, R, S, Z))
                Assert.Equal(123.4567, R, 10)
                Assert.Equal(98.7654, Z, 10)
                Assert.Equal(0.0, S)
            Finally
                Listener.Stop()
            End Try
        End Sub

    End Class

End Namespace
