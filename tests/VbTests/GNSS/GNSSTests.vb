Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports NorbeTia.GNSS

Namespace GNSSTests

    Public Class GNSSTests
        Implements IDisposable

        ' The program folder of these tests (gps.txt, Parameter\RTK.ini) is a temp folder: NorbeTia.GNSS
        ' keeps it in Globale_Objekte's path caches, which are set here once for the process.
        Private Shared ReadOnly Programmordner As String = Programmordner_anlegen()

        Private Shared Function Programmordner_anlegen() As String
            Dim Ordner As String = Path.Combine(Path.GetTempPath(), "NorbeTiaGNSS_Tests_" & Process.GetCurrentProcess().Id)
            Directory.CreateDirectory(Path.Combine(Ordner, "Parameter"))
            Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
            GetType(Globale_Objekte).GetField("_ProgrammPfad_CACHE", Flags).SetValue(Nothing, Ordner)
            GetType(Globale_Objekte).GetField("_ParameterPfad_CACHE", Flags).SetValue(Nothing, Path.Combine(Ordner, "Parameter") & Path.DirectorySeparatorChar)
            Return Ordner
        End Function

        ' The program runs with the decimal comma (GNSS_Datensatz reads the receiver's numbers that way).
        Private ReadOnly Kultur_vorher As CultureInfo = Thread.CurrentThread.CurrentCulture

        Public Sub New()
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Thread.CurrentThread.CurrentCulture = Kultur_vorher
        End Sub

        ' NMEA sentences with their checksums (XOR of the characters between "$" and "*").
        Private Const GGA As String = "$GPGGA,101530.00,5131.01528235,N,00619.17325657,E,4,08,0.9,24.809,M,47.392,M,1.0,0012*7A"
        Private Const GSA As String = "$GNGSA,A,3,05,07,13,20,30,66,67,75,,,,,1.8,0.9,1.6*29"
        Private Const GST As String = "$GPGST,101530.00,0.5,0.012,0.008,45.0,0.009,0.012,0.020*66"
        Private Const GGQ As String = "$GNGGQ,101530.00,121426,5131.01528235,N,00619.17325657,E,3,08,0.012,24.809,M*23"

        <Fact>
        Public Sub Antennendummy_liefert_Position_Qualität_und_Satelliten()
            File.WriteAllLines(Path.Combine(Programmordner, "gps.txt"), {GGA, GSA, GST, GGQ})
            Dim Antenne As New GNSS_Antennendummy
            Try
                Assert.True(Antenne.Antenne_verbinden())
                Assert.True(Antenne.KANN_GGA AndAlso Antenne.KANN_GSA AndAlso Antenne.KANN_GST AndAlso Antenne.KANN_GGQ)
                Assert.False(Antenne.KANN_GSV)

                ' As the program does: every sentence checked and parsed, kept in the cache.
                Dim Cache As New List(Of GNSS_Datensatz)
                For Each Zeile In Antenne.Hole_NMEA_Daten()
                    Dim DS As New GNSS_Datensatz(Zeile, True)
                    If DS.Datensatz_ok AndAlso DS.Art <> GNSS_Datensatz.mögliche_Arten.Unbekannt Then Cache.Add(DS)
                Next
                Assert.Equal(4, Cache.Count)

                ' Position: 51° 31.01528235' N, 6° 19.17325657' E, 24.809 m.
                Dim Satz = Funktionen.Hole_aktuellsten_Satz_aus_Cache(Cache, GNSS_Datensatz.mögliche_Arten.GGA)
                Assert.Equal(51.5169213725, Funktionen.ConvertDegreeMinutesToDecimal(Satz.Daten_GGA.Breite), 9)
                Assert.Equal(6.3195542762, Funktionen.ConvertDegreeMinutesToDecimal(Satz.Daten_GGA.Länge), 9)
                Assert.Equal(24.809, Satz.Daten_GGA.Höhe_über_bzw_unter_Meeresspiegel, 6)
                Assert.Equal("0012", Funktionen.VRS(Cache))

                ' Quality: fixed; GST deviations 0.009/0.012/0.020 give 0.015 m (2D) and 0.025 m (3D).
                Assert.Equal(GNSS_Datensatz.GGQ.mögliche_Positionsqualitäten.Echtzeitposition_Mehrdeutigkeit_fixiert,
                             Funktionen.Hole_aktuellsten_Satz_aus_Cache(Cache, GNSS_Datensatz.mögliche_Arten.GGQ).Daten_GGQ.Positionsqualität)
                Assert.Equal(0.015, Funktionen.Genauigkeit_Lage(Cache, Funktionen.unterstützte_KQ_Werte.KQ_2D_RMS), 6)
                Assert.Equal(0.025, Funktionen.Genauigkeit_Lage(Cache, Funktionen.unterstützte_KQ_Werte.KQ_3D_RMS), 6)
                Assert.Equal(1.8, Funktionen.DOP(Cache, Funktionen.unterstützte_DOP_Werte.PDOP), 6)

                ' Satellites: GN talker, numbers up to 32 are GPS, above GLONASS.
                Dim Satelliten = Funktionen.getVerwendeteSatelliten(Cache)
                Assert.Equal({5, 7, 13, 20, 30}, Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GPS).Select(Function(s) s.Satelliten_Nummer))
                Assert.Equal({66, 67, 75}, Satelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GLONASS).Select(Function(s) s.Satelliten_Nummer))
            Finally
                Antenne.Antenne_trennen()
            End Try
        End Sub

        <Fact>
        Public Sub Antennendummy_mit_leerer_NMEA_Datei()
            ' An empty replay file connects, and reading from it gives no sentences.
            File.WriteAllText(Path.Combine(Programmordner, "gps.txt"), "")
            Dim Antenne As New GNSS_Antennendummy
            Try
                Assert.True(Antenne.Antenne_verbinden())
                Assert.Empty(Antenne.Hole_NMEA_Daten())
            Finally
                Antenne.Antenne_trennen()
            End Try
        End Sub

        <Fact>
        Public Sub NMEA_Satz_mit_falscher_Prüfsumme_wird_verworfen()
            ' One digit of the height changed, the checksum kept.
            Dim Verfälscht As String = GGA.Replace("24.809", "24.808")
            Dim DS As New GNSS_Datensatz(Verfälscht, True)
            Assert.False(DS.Datensatz_ok)
            Assert.Null(DS.Daten_GGA)
            Assert.True(New GNSS_Datensatz(Verfälscht, False).Datensatz_ok)
        End Sub

        ' A caster stand-in on 127.0.0.1: reads the request, answers, then runs the given dialog.
        Private Shared Function Caster(Listener As TcpListener, Antwort As String, Optional Danach As Func(Of NetworkStream, String) = Nothing) As Task(Of String)
            Return Task.Run(Function()
                                Using Client As TcpClient = Listener.AcceptTcpClient()
                                    Dim Strom = Client.GetStream()
                                    Strom.ReadTimeout = 20000
                                    Dim Anfrage As String = Lies_bis(Strom, vbCrLf & vbCrLf)
                                    Dim Bytes = Encoding.ASCII.GetBytes(Antwort)
                                    Strom.Write(Bytes, 0, Bytes.Length)
                                    If Danach IsNot Nothing Then Anfrage &= "|" & Danach(Strom)
                                    Thread.Sleep(500)
                                    Return Anfrage
                                End Using
                            End Function)
        End Function

        Private Shared Function Lies_bis(Strom As NetworkStream, Ende As String) As String
            Dim Text As New StringBuilder
            Do Until Text.ToString.EndsWith(Ende)
                Dim b As Integer = Strom.ReadByte()
                If b < 0 Then Exit Do
                Text.Append(ChrW(b))
            Loop
            Return Text.ToString
        End Function

        <Fact>
        Public Sub NTRIP_Korrekturdaten_vom_Caster_aus_RTK_ini()
            Dim Listener As New TcpListener(IPAddress.Loopback, 0)
            Listener.Start()
            Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
            Dim Korrektur As Byte() = {&HD3, &H0, &H13, &H3E, &HD0, &H0, &H3}
            ' After "ICY 200 OK" the client uploads its GGA; the caster then sends correction bytes.
            Dim Gegenstelle = Caster(Listener, "ICY 200 OK" & vbCrLf & vbCrLf,
                                     Function(Strom)
                                         Dim Upload As String = Lies_bis(Strom, vbLf)
                                         Strom.Write(Korrektur, 0, Korrektur.Length)
                                         Return Upload
                                     End Function)
            File.WriteAllText(RTK_Profil.RTK_INI_Pfad, "[Caster]" & vbCrLf & "Profilart=0" & vbCrLf & "Benutzername=nutzer" & vbCrLf &
                              "Kennwort=geheim" & vbCrLf & "Mountpoint=MP1" & vbCrLf & "IP=127.0.0.1" & vbCrLf & "Port=" & Port & vbCrLf &
                              "Korrektursignal=3" & vbCrLf)
            Globale_Objekte.GNSS_RTK_Profil = RTK_Profil.RTK_Profile_aus_INI_laden().Single()
            Globale_Objekte.GNSS_Antenne = New GNSS_Antennendummy
            Globale_Objekte.GNSS_Antenne.Einstellungen_ReadOnly.Laden()

            Dim NTRIP As New ControllerNTRIP
            Dim Empfangen As New ManualResetEventSlim(False)
            Dim Handler As ControllerNTRIP.CorrectionsUpdateEventHandler = Sub() Empfangen.Set()
            AddHandler ControllerNTRIP.CorrectionsUpdate, Handler
            Try
                NTRIP.MostRecentGGA = GGA
                NTRIP.StartNTRIP()
                Assert.True(Empfangen.Wait(30000))
                Assert.Equal(Korrektur, NTRIP.MostRecentCorrections)
                Dim Seite() As String = Gegenstelle.Result.Split("|"c)
                Assert.StartsWith("GET /MP1 HTTP/1.0" & vbCrLf, Seite(0))
                Assert.Contains("Authorization: Basic bnV0emVyOmdlaGVpbQ==" & vbCrLf, Seite(0))
                Assert.Equal(GGA, Seite(1).TrimEnd())
            Finally
                RemoveHandler ControllerNTRIP.CorrectionsUpdate, Handler
                NTRIP.StopNTRIP()
                Listener.Stop()
            End Try
        End Sub

        <Fact>
        Public Sub Mountpointliste_aus_der_Sourcetable_des_Casters()
            Dim Listener As New TcpListener(IPAddress.Loopback, 0)
            Listener.Start()
            Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
            Dim Gegenstelle = Caster(Listener, "SOURCETABLE 200 OK" & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf &
                                     "STR;MP1;Ort 1;RTCM 3.2;;2;GPS+GLO;NET;DEU;51.50;6.30;1;0;sNTRIP;none;B;N;0;" & vbCrLf &
                                     "CAS;127.0.0.1;2101;Test;;0;DEU;51.5;6.3;" & vbCrLf &
                                     "STR;MP2;Ort 2;RTCM 3.2;;2;GPS;NET;DEU;51.50;6.30;1;0;sNTRIP;none;B;N;0;" & vbCrLf &
                                     "ENDSOURCETABLE" & vbCrLf)
            Dim Antenne As New GNSS_Antennendummy
            Antenne.Einstellungen_ReadOnly.ControllerNTRIP = True
            Antenne.Einstellungen_ReadOnly.Mountpointliste_ermitteln_NtripIpAdresse = "127.0.0.1"
            Antenne.Einstellungen_ReadOnly.Mountpointliste_ermitteln_NtripPort = Port.ToString
            Try
                Assert.Equal({"MP1", "MP2"}, Antenne.Mountpointliste_ermitteln())
                Assert.StartsWith("GET / HTTP/1.0" & vbCrLf, Gegenstelle.Result)
            Finally
                Listener.Stop()
            End Try
        End Sub

        <Fact>
        Public Sub Mountpointabfrage_bei_laufender_NTRIP_Verbindung()
            ' The correction caster answers each connection with "ICY 200 OK"; the list server
            ' sends its source table.
            Dim Live As New TcpListener(IPAddress.Loopback, 0)
            Live.Start()
            Dim Korrekturen = Caster(Live, "ICY 200 OK" & vbCrLf & vbCrLf)
            Dim Liste As New TcpListener(IPAddress.Loopback, 0)
            Liste.Start()
            Dim Listenserver = Caster(Liste, "SOURCETABLE 200 OK" & vbCrLf & vbCrLf &
                                      "STR;MP1;Ort 1;RTCM 3.2;;2;GPS+GLO;NET;DEU;51.50;6.30;1;0;sNTRIP;none;B;N;0;" & vbCrLf &
                                      "ENDSOURCETABLE" & vbCrLf)
            Globale_Objekte.GNSS_Antenne = New GNSS_Antennendummy
            With Globale_Objekte.GNSS_Antenne.Einstellungen_ReadOnly
                .NtripIpAdresse = "127.0.0.1"
                .NtripPort = CType(Live.LocalEndpoint, IPEndPoint).Port.ToString
                .NtripMountPoint = "MP1"
                .NtripBenutzername = ""
            End With

            Dim NTRIP As New ControllerNTRIP
            Try
                NTRIP.MostRecentGGA = GGA
                NTRIP.StartNTRIP()
                Assert.True(Korrekturen.Wait(20000))
                Assert.StartsWith("GET /MP1 HTTP/1.0" & vbCrLf, Korrekturen.Result)
                Korrekturen = Caster(Live, "ICY 200 OK" & vbCrLf & vbCrLf)

                ' The list comes while corrections run; afterwards the correction connection is
                ' made again once the receiver delivers its next GGA.
                Dim Tabelle As String = NTRIP.Mountpointabfrage(Nothing, "127.0.0.1", CType(Liste.LocalEndpoint, IPEndPoint).Port.ToString)
                Assert.Contains("STR;MP1;", Tabelle)
                NTRIP.MostRecentGGA = GGA
                Assert.True(Korrekturen.Wait(20000))
                Assert.StartsWith("GET /MP1 HTTP/1.0" & vbCrLf, Korrekturen.Result)
            Finally
                NTRIP.StopNTRIP()
                Live.Stop()
                Liste.Stop()
            End Try
        End Sub

        <Fact>
        Public Sub NTRIP_Caster_verweigert_die_Verbindung()
            ' A port nobody listens on.
            Dim Listener As New TcpListener(IPAddress.Loopback, 0)
            Listener.Start()
            Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
            Listener.Stop()
            Globale_Objekte.GNSS_Antenne = New GNSS_Antennendummy
            Globale_Objekte.GNSS_Antenne.Einstellungen_ReadOnly.NtripIpAdresse = "127.0.0.1"
            Globale_Objekte.GNSS_Antenne.Einstellungen_ReadOnly.NtripPort = Port.ToString
            Dim Log As List(Of String) = Globale_Objekte.GNSS_Antenne.Log_Verbindung.Logeinträge

            Dim NTRIP As New ControllerNTRIP
            Try
                NTRIP.MostRecentGGA = GGA
                NTRIP.StartNTRIP()
                Dim Uhr = Stopwatch.StartNew()
                Do Until Log.ToArray().Any(Function(z) z.EndsWith(">> Keine Rückmeldung vom Server erhalten, bitte Internetverbindung und Zugangsdaten prüfen!")) OrElse Uhr.ElapsedMilliseconds > 20000
                    Thread.Sleep(100)
                Loop
                Assert.Contains(Log.ToArray(), Function(z) z.EndsWith(">> Keine Rückmeldung vom Server erhalten, bitte Internetverbindung und Zugangsdaten prüfen!"))
                Assert.DoesNotContain(Log.ToArray(), Function(z) z.Contains("ICY 200 OK"))
            Finally
                NTRIP.StopNTRIP()
            End Try
        End Sub

        ' GNSS_Brimeto_MOCK with the SDK's mock driver taken from the program's lib\brasatec\Drivers.
        Private Class Brimeto_MOCK_aus_bin
            Inherits GNSS_Brimeto_MOCK
            Public Sub New()
                GNSS_DLL_Pfad = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "bin", "lib", "brasatec", "Drivers", GNSS_DLL_Pfad))
            End Sub
        End Class

        <Fact>
        Public Sub Brimeto_MOCK_liefert_NMEA_mit_Position_Qualität_und_Satelliten()
            ' The mock receiver's position, precision and satellites are random: the sentences that
            ' NorbeTia.GNSS builds from them must pass their checksums and carry them in range.
            Globale_Objekte.GNSS_RTK_Profil = New RTK_Profil With {.IP_Adresse = "127.0.0.1", .Port = "2101", .Mountpoint = "MP1"}
            Dim Antenne As New Brimeto_MOCK_aus_bin
            Try
                Antenne.Antenne_verbinden()
                Assert.True(Antenne.Antenne_verbunden)
                Dim Cache As New List(Of GNSS_Datensatz)
                Dim Uhr = Stopwatch.StartNew()
                Do
                    Thread.Sleep(1100)
                    For Each Zeile In Antenne.Hole_NMEA_Daten()
                        Dim DS As New GNSS_Datensatz(Zeile, True)
                        Assert.True(DS.Datensatz_ok, Zeile)
                        Cache.Add(DS)
                    Next
                Loop Until (Cache.Any(Function(d) d.Art = GNSS_Datensatz.mögliche_Arten.GGA AndAlso d.Datensatz_Felder(2) <> "") AndAlso
                            Cache.Any(Function(d) d.Art = GNSS_Datensatz.mögliche_Arten.GSV_sichtbare_GNSS_Satelliten)) OrElse Uhr.ElapsedMilliseconds > 20000
                Dim GGA = Cache.Last(Function(d) d.Art = GNSS_Datensatz.mögliche_Arten.GGA AndAlso d.Datensatz_Felder(2) <> "")
                Assert.InRange(Funktionen.ConvertDegreeMinutesToDecimal(GGA.Daten_GGA.Breite), 0.0, 90.0)
                Assert.InRange(Funktionen.ConvertDegreeMinutesToDecimal(GGA.Daten_GGA.Länge), 0.0, 180.0)
                ' The mock's precision is 0.05-0.1 m (RTK fixed) or 0.5-2.5 m; GST carries it for both axes.
                Assert.InRange(Funktionen.Genauigkeit_Lage(Cache, Funktionen.unterstützte_KQ_Werte.KQ_2D_RMS), 0.05 * Math.Sqrt(2) - 0.001, 2.5 * Math.Sqrt(2) + 0.001)
                Assert.True(Funktionen.getVorhandeneSatelliten(Cache).Values.Sum(Function(l) l.Count) > 0)
            Finally
                Antenne.Antenne_trennen()
            End Try
        End Sub

        <Fact>
        Public Sub GRIL_Korrekturrahmen_Prüfsumme_unter_0x10_mit_zwei_Hexziffern()
            ' Frame ">>" + length + "c" + data + checksum: the length (data + 3) counts "c" and a
            ' checksum of two hex digits. ">>006c" with D3 00 20 sums to 0x06.
            Dim Prüfsumme = GetType(GNSS_Topcon_GRIL).GetMethod("Checksum8Bit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static, Nothing, {GetType(Byte())}, Nothing)
            Dim Rahmen As New List(Of Byte)(Encoding.ASCII.GetBytes(">>006c")) From {&HD3, &H0, &H20}
            Assert.Equal("06", Prüfsumme.Invoke(Nothing, {Rahmen.ToArray()}))
        End Sub

        <Fact>
        Public Sub Stonex_S9_Korrekturdaten_nach_gescheitertem_Verbindungsaufbau_getrennt()
            ' The receiver's port is closed, so the first command of the setup fails.
            Dim Antenne As New GNSS_Stonex_S9
            Antenne.Echtzeitkorrekturen_verbinden()
            Assert.False(Antenne.Echtzeitkorrekturen_verbunden)
        End Sub

        ' Runs the reader's parsing as its loop does: GetNmeaString until the text stops changing.
        Private Shared Function Auswerten(Antenne As GNSS_Antenne_Basis, Text As String) As String
            Dim Methode = Antenne.GetType().GetMethod("GetNmeaString", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim Vorher As String
            Do
                Vorher = Text
                Text = CStr(Methode.Invoke(Antenne, {Text}))
            Loop Until Text = Vorher
            Return Text
        End Function

        <Fact>
        Public Sub NMEA_Satz_nach_zu_kurzer_Zeile_bleibt_ganz()
            ' A short sentence after the last complete one, and the next GGA split across two reads.
            Dim NL As String = Environment.NewLine
            For Each Antenne As GNSS_Antenne_Basis In New GNSS_Antenne_Basis() {New GNSS_internes_Modul, New GNSS_externe_NMEA_Daten}
                Dim Rest As String = Auswerten(Antenne, GGA & NL & "$GPTXT,01" & NL & GGA.Substring(0, 30))
                Auswerten(Antenne, Rest & GGA.Substring(30) & NL)
                Assert.Equal({GGA, GGA}, Antenne.Hole_NMEA_Daten())
            Next
        End Sub

        ' Feeds buffered position lines and ETC tilt lines as the reader would.
        Private Class Emlid_RS3_mit_Puffer
            Inherits GNSS_Emlid_Reach_RS3_mit_Schrägmessung
            Public Sub Einspeisen(Zeilen As String(), ETC As String())
                _NmeaLines.AddRange(Zeilen)
                NonStandardNMEALines.AddRange(ETC)
            End Sub
        End Class

        <Fact>
        Public Sub Schrägmessung_ohne_ETC_Zeile_hält_spätere_Positionen_nicht_auf()
            ' The tilt line of the first GGA never came; the second GGA has its own.
            Dim GGA2 As String = GGA.Replace("101530.00", "101531.00").Replace("*7A", "*7B")
            Dim Antenne As New Emlid_RS3_mit_Puffer
            Antenne.Einspeisen({GGA, GGA2}, {"$GNETC,101531.00,10,0,0,0,0*73"})
            Assert.Equal({"101530.00", "101531.00"}, Antenne.Hole_NMEA_Daten().Select(Function(z) z.Split(","c)(1)))
        End Sub

    End Class

End Namespace
