Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Namespace Global.NorbeTia_DA_Server

    ''' <summary>
    ''' LAN exchange server (Datenaustausch over the network) that MDIParentform starts: it carries the
    ''' files of the trigger-file exchange (request.gi / request_2.gi / response.gi in the program
    ''' folder, *.s and *.pkt in the import folder, the export folder's files) between the PC and
    ''' this device, so that tmrGeo8_Austausch processes them as if they had been copied by hand.
    ''' TCP port 6060, one file per connection: a header line "PUT name" followed by the file's
    ''' bytes, or "GET name", answered with the file's bytes (nothing when it is missing).
    ''' UDP port 6061: Broadcast_senden announces the device as "NorbeTia|computer name|6060".
    ''' </summary>
    Public NotInheritable Class Funktionen

        Public Const TCP_Port As Integer = 6060
        Public Const UDP_Port As Integer = 6061

        Private Shared _Listener As TcpListener
        Private Shared _Thread As Threading.Thread

        Public Shared Sub Server_initialisieren()
            Try
                If _Listener IsNot Nothing Then Exit Sub
                _Listener = New TcpListener(IPAddress.Any, TCP_Port)
                _Listener.Start()
                _Thread = New Threading.Thread(AddressOf Verbindungen_annehmen) With {.IsBackground = True, .Name = "NorbeTia_DA_Server"}
                _Thread.Start()
            Catch ex As Exception
                _Listener = Nothing
                GEO_mobile.Funktionen.Fehler_Log_Datei_schreiben(ex, "LAN-Datenaustausch: Server konnte nicht gestartet werden!", False)
            End Try
        End Sub

        Public Shared Sub Server_deinitialisieren()
            Try
                If _Listener IsNot Nothing Then _Listener.Stop()
            Catch ex As Exception
            End Try
            _Listener = Nothing
        End Sub

        ''' <summary>Announces this device to the PCs of the network.</summary>
        Public Shared Sub Broadcast_senden()
            Try
                Dim Nachricht As Byte() = Encoding.UTF8.GetBytes("NorbeTia|" & Environment.MachineName & "|" & TCP_Port)
                Using Udp As New UdpClient
                    Udp.EnableBroadcast = True
                    Udp.Send(Nachricht, Nachricht.Length, New IPEndPoint(IPAddress.Broadcast, UDP_Port))
                End Using
            Catch ex As Exception
                GEO_mobile.Funktionen.Fehler_Log_Datei_schreiben(ex, "LAN-Datenaustausch: Broadcast fehlgeschlagen!", False)
            End Try
        End Sub

        Private Shared Sub Verbindungen_annehmen()
            Dim Listener As TcpListener = _Listener
            Do While Listener IsNot Nothing AndAlso Listener Is _Listener
                Try
                    Using Client As TcpClient = Listener.AcceptTcpClient()
                        Client.ReceiveTimeout = 30000
                        Anfrage_bearbeiten(Client.GetStream())
                    End Using
                Catch ex As SocketException
                    ' Stop() ends AcceptTcpClient.
                Catch ex As ObjectDisposedException
                Catch ex As Exception
                    GEO_mobile.Funktionen.Fehler_Log_Datei_schreiben(ex, "LAN-Datenaustausch: Fehler bei einer Anfrage!", False)
                End Try
            Loop
        End Sub

        ''' <summary>Reads the header line and puts or sends the named file.</summary>
        Friend Shared Sub Anfrage_bearbeiten(ByVal Stream As Stream)
            Dim Kopf As New StringBuilder
            Do
                Dim b As Integer = Stream.ReadByte()
                If b < 0 OrElse b = 10 Then Exit Do
                If b <> 13 Then Kopf.Append(ChrW(b))
            Loop
            Dim Teile As String() = Kopf.ToString.Split(New Char() {" "c}, 2)
            If Teile.Length < 2 Then Exit Sub
            Dim Dateiname As String = Path.GetFileName(Teile(1).Trim)
            If Dateiname = "" Then Exit Sub
            Select Case Teile(0).ToUpperInvariant
                Case "PUT"
                    Dim Ziel As String = Dateipfad(Dateiname, True)
                    ' Written under a temporary name first, so that the exchange timer never sees half a file.
                    Using Datei As New FileStream(Ziel & ".part", FileMode.Create, FileAccess.Write)
                        Stream.CopyTo(Datei)
                    End Using
                    If File.Exists(Ziel) Then File.Delete(Ziel)
                    File.Move(Ziel & ".part", Ziel)
                Case "GET"
                    Dim Quelle As String = Dateipfad(Dateiname, False)
                    If File.Exists(Quelle) Then
                        Using Datei As New FileStream(Quelle, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                            Datei.CopyTo(Stream)
                        End Using
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Where a file of the exchange lives: the request and response files in the program folder,
        ''' the import triggers and point files in the import folder, everything else in the export
        ''' folder.
        ''' </summary>
        Friend Shared Function Dateipfad(ByVal Dateiname As String, ByVal Empfang As Boolean) As String
            Select Case Path.GetExtension(Dateiname).ToLowerInvariant
                Case ".gi"
                    Return Path.Combine(GEO_mobile.Globale_Objekte.ProgrammPfad, Dateiname)
                Case ".s", ".pkt"
                    If Empfang Then Return Path.Combine(GEO_mobile.Globale_Objekte.ImportPfad, Dateiname)
            End Select
            Return Path.Combine(If(Empfang, GEO_mobile.Globale_Objekte.ImportPfad, GEO_mobile.Globale_Objekte.ExportPfad), Dateiname)
        End Function

    End Class

End Namespace
