Imports System.Net.Sockets
Imports System.Threading
Imports NorbeTia.Basis

Public NotInheritable Class Schnittstelle_TCP_IP

    '################################################################################
    '################# Interne Variablen und Konstanten #############################
    '################################################################################

#Region "Interne Variablen und Konstanten"

    'TCP-IP-Schnittstelle
    Private _Schnittstelle As New System.Net.Sockets.TcpClient

    'Timeout-Flag
    Private _Timeout_aufgetreten As Boolean = False

    'Flag 'Schnittstelle_geöffnet'
    Private _Schnittstelle_Geöffnet As Boolean = False

    'Variable für das Senden und Empfangen in einem Thread
    Private _Thread_Daten As String = ""
    Private _Thread_Endzeichen As Integer = -1
    Private _Thread_erfolgreich_beendet As Boolean = False

#End Region

    '################################################################################
    '################# Funktionen ###################################################
    '################################################################################

#Region "Funktionen"

    Public ReadOnly Property Timeout_aufgetreten() As Boolean
        Get
            Return _Timeout_aufgetreten
        End Get
    End Property

    Public Function Öffnen(ByVal Hostname As String, ByVal Port As Integer) As Boolean

        'Timeout-Flag
        _Timeout_aufgetreten = False

        'Ein bisher noch offen stehenden Verbindung schließen
        Try
            If (_Schnittstelle) IsNot Nothing AndAlso (_Schnittstelle.Client) IsNot Nothing AndAlso (_Schnittstelle.Client.Connected) Then
                Schließen()
            End If
        Catch ex As Exception
        End Try

        'Version für .NET 4 (Für .NET 2 siehe unter anderem: http://stackoverflow.com/questions/15754160/trying-to-fix-the-connect-timeouts-c-sharp)
        Try
            _Schnittstelle = New TcpClient
        Catch ex As Exception
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler beim Initialisieren der Schnittstelle (TCP/IP)!" & Environment.NewLine & Environment.NewLine & "Meldung: " & ex.Message, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
            Return False
        End Try

        'Port öffnen
        Try
            _Schnittstelle.Connect(Hostname, Port)
        Catch ex As Exception
            If Not TypeOf ex Is System.Threading.ThreadAbortException Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler beim Öffnen der Schnittstelle (TCP/IP)!" & Environment.NewLine & Environment.NewLine & "Meldung: " & ex.Message, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
            End If
            Return False
        End Try

        'Erfolgskontrolle
        If _Schnittstelle.Client IsNot Nothing Then
            If _Schnittstelle.Client.Connected Then
                FlushBuffer()
                _Schnittstelle_Geöffnet = True
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    Public Sub FlushBuffer()
        Try
            If _Schnittstelle IsNot Nothing Then
                _Schnittstelle.GetStream.Flush()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Schließen()

        'Wenn die Verbindung offen ist, dann versuchen sie zu schließen
        If _Schnittstelle_Geöffnet Then
            Try

                'Timeout-Flag löschen
                _Timeout_aufgetreten = False

                'Wenn die Schnittstelle vorhanden und verbunden ist, dann schließen
                If _Schnittstelle IsNot Nothing Then

                    'Wenn der Puffer vorhanden ist, dann Puffer löschen und ggf. die Schnittstelle schließen
                    If _Schnittstelle.Client IsNot Nothing Then
                        FlushBuffer()
                        If (_Schnittstelle.Client.Connected) Then
                            _Schnittstelle.Client.Close()
                        End If
                    End If

                    'TCP-Schnittstelle schließen
                    _Schnittstelle.Close()

                End If

                'Flag setzen
                _Schnittstelle_Geöffnet = False

            Catch ex As Exception
                If Not TypeOf ex Is System.Threading.ThreadAbortException Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler beim Schließen der Schnittstelle (TCP/IP)!" & Environment.NewLine & Environment.NewLine & "Meldung: " & ex.Message, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
                End If
            End Try

        End If

    End Sub

    Public Function Sende_Daten(ByVal Daten As String, Optional ByVal Timeout As Integer = -1) As Boolean

        'Timeout-Flag zurücksetzen
        _Timeout_aufgetreten = False

        'Übergabevariablen für das Senden in einem Thread
        _Thread_Daten = Daten
        _Thread_erfolgreich_beendet = False

        Try

            'Prüfen, ob die Schnittstelle überhaupt initialisiert ist
            If _Schnittstelle IsNot Nothing Then
                If _Schnittstelle.Client Is Nothing Then Return False
                If Not _Schnittstelle.Client.Connected Then Return False
            Else
                Return False
            End If

            'Puffer löschen
            FlushBuffer()

            'Senden in einem Thread mit Timeout
            Dim SendenThrd_Thread As Thread = New Thread(AddressOf Thread_Sende_Daten)
            SendenThrd_Thread.IsBackground = True
            SendenThrd_Thread.Start()
            'Laut der Online-Hilfe von Microsoft sollte Thread.Join ohne Aufrufparameter aufgerufen werden, wenn unendlich gewartet werden soll.
            If Timeout < 0 Then
                SendenThrd_Thread.Join()
            Else
                SendenThrd_Thread.Join(Timeout)
            End If

            'Prüfen, ob das Senden erfolgreich abgeschlossen wurde
            If Not _Thread_erfolgreich_beendet Then
                SendenThrd_Thread.Abort()
                _Timeout_aufgetreten = True : Return False
            End If

        Catch ex As Exception
            _Timeout_aufgetreten = True : Return False
        End Try

        Return True

    End Function

    Public Function Empfange_Daten(ByRef Daten As String, Optional ByVal Endzeichen As Integer = -1, Optional ByVal Timeout As Integer = -1) As Boolean

        'Initialisierung
        Daten = "" : _Timeout_aufgetreten = False

        'Übergabevariablen für das Empfangen in einem Thread
        _Thread_Daten = Daten
        _Thread_Endzeichen = Endzeichen
        _Thread_erfolgreich_beendet = False

        Try

            'Prüfen, ob die Schnittstelle überhaupt initialisiert ist
            If _Schnittstelle IsNot Nothing Then
                If _Schnittstelle.Client Is Nothing Then Return False
                If Not _Schnittstelle.Client.Connected Then Return False
            Else
                Return False
            End If

            'Puffer löschen
            FlushBuffer()

            'Empfangen in einem Thread mit Timeout (wie bei der seriellen Schnittstelle endet auch das Lesen selbst nach dem Timeout)
            _Schnittstelle.Client.ReceiveTimeout = Timeout
            Dim EmpfangenThrd_Thread As Thread = New Thread(AddressOf Thread_Empfange_Daten)
            EmpfangenThrd_Thread.IsBackground = True
            EmpfangenThrd_Thread.Start()
            'Laut der Online-Hilfe von Microsoft sollte Thread.Join ohne Aufrufparameter aufgerufen werden, wenn unendlich gewartet werden soll.
            If Timeout < 0 Then
                EmpfangenThrd_Thread.Join()
            Else
                EmpfangenThrd_Thread.Join(Timeout)
            End If
            Daten = _Thread_Daten

            'Prüfen, ob das Empfangen erfolgreich abgeschlossen wurde
            If Not _Thread_erfolgreich_beendet Then
                EmpfangenThrd_Thread.Abort()
                'Ein im Lesen blockierter Thread endet erst mit dem Lesen: abwarten, damit er keine spätere Antwort liest
                EmpfangenThrd_Thread.Join(Timeout)
                _Timeout_aufgetreten = True : Return False
            End If

        Catch ex As Exception
            _Timeout_aufgetreten = True : Return False
        End Try

        Return True

    End Function

    Private Sub Thread_Sende_Daten()
        Try
            _Schnittstelle.Client.Send(Funktionen.StringToByteArray(_Thread_Daten))
            _Thread_erfolgreich_beendet = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Thread_Empfange_Daten()
        Try
            Dim byData(255) As Byte
            Dim Anzahl As Integer = 0 : Dim Gelesen As Integer
            ' With an end character, Read goes on until the end character has arrived; the
            ' buffer grows as needed.
            Do
                If Anzahl = byData.Length Then ReDim Preserve byData(Anzahl + 255)
                Gelesen = _Schnittstelle.GetStream.Read(byData, Anzahl, byData.Length - Anzahl)
                'Ende des Datenstroms: Die Gegenstelle hat die Verbindung beendet!
                If Gelesen = 0 Then Exit Sub
                Anzahl += Gelesen
            Loop Until _Thread_Endzeichen = -1 OrElse Array.IndexOf(byData, CByte(_Thread_Endzeichen), Anzahl - Gelesen, Gelesen) >= 0
            ReDim Preserve byData(Anzahl - 1)
            _Thread_Daten = Funktionen.ByteArrayToString(byData)
            _Thread_erfolgreich_beendet = True
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
