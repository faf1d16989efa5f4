' Wraps a SerialPort with ASCII encoding behind open, close, send and receive calls that report
' problems as a Boolean result instead of throwing. Öffnen configures and opens the port and sets
' _Schnittstelle_Geöffnet. Schließen acts only while that flag is set. Sending and receiving set a
' timeout on the port for each call and record any failure in _Timeout_aufgetreten, which the
' caller reads afterwards through Timeout_aufgetreten.
Imports System.IO.Ports
Imports NorbeTia.Basis

Public NotInheritable Class Schnittstelle_Seriell

    '################################################################################
    '################# Interne Variablen und Konstanten #############################
    '################################################################################

#Region "Interne Variablen und Konstanten"

    Private WithEvents _Schnittstelle As New SerialPort
    Private _Schnittstelle_Geöffnet As Boolean = False
    ''' <summary>
    ''' Cleared at the start of Öffnen, Sende_Daten and Empfange_Daten and inside Schließen, so it
    ''' describes only the most recent call.
    ''' </summary>
    Private _Timeout_aufgetreten As Boolean = False

#End Region

    '################################################################################
    '################# Funktionen ###################################################
    '################################################################################

#Region "Funktionen"

    Public ReadOnly Property Offen() As Boolean
        Get
            Return _Schnittstelle_Geöffnet
        End Get
    End Property

    ''' <summary>
    ''' An earlier connection is closed before the settings are applied. Passing False for
    ''' ggf_Fehler_ausgeben suppresses the dialog when opening fails, and False is still returned.
    ''' </summary>
    Public Function Öffnen(ByVal Port As String, ByVal Baudrate As Integer, ByVal Parität As System.IO.Ports.Parity, ByVal Datenbits As Integer, ByVal Stopbits As System.IO.Ports.StopBits, ByVal Handshake As System.IO.Ports.Handshake, Optional ByVal ggf_Fehler_ausgeben As Boolean = True) As Boolean

        'Timeout-Flag
        _Timeout_aufgetreten = False

        'Bisherige Verbindung (falls vorhanden) beenden
        If _Schnittstelle.IsOpen Then
            Schließen()
        End If

        'Initialisieren der Schnittstelle
        _Schnittstelle.Encoding = System.Text.Encoding.ASCII
        ' These assignments sit outside the Try, so a value SerialPort rejects, such as DataBits
        ' outside 5 to 8, throws to the caller instead of showing the dialog.
        _Schnittstelle.PortName = Port
        _Schnittstelle.BaudRate = Baudrate
        _Schnittstelle.Parity = Parität
        _Schnittstelle.DataBits = Datenbits
        _Schnittstelle.StopBits = Stopbits
        _Schnittstelle.Handshake = Handshake

        'Port öffnen
        Try
            If Not _Schnittstelle.IsOpen Then
                _Schnittstelle.Open()
            End If
        Catch ex As Exception
            If Not TypeOf ex Is System.Threading.ThreadAbortException Then
                If ggf_Fehler_ausgeben Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler beim Öffnen der Schnittstelle (seriell)!" & Environment.NewLine & Environment.NewLine & "Meldung: " & ex.Message, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
                End If
            End If
            Return False
        End Try

        'Erfolgskontrolle
        If _Schnittstelle.IsOpen Then
            ' Discards anything that was pending when the port opened, so the first read starts
            ' clean.
            FlushBuffer()
            _Schnittstelle_Geöffnet = True
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Writes out the stream and then drops the pending input and output. It does nothing on a
    ''' closed port and swallows any exception.
    ''' </summary>
    Public Sub FlushBuffer()
        Try
            If _Schnittstelle.IsOpen Then
                _Schnittstelle.BaseStream.Flush()
                _Schnittstelle.DiscardInBuffer()
                _Schnittstelle.DiscardOutBuffer()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Schließen()

        ' The guard checks this class's own flag, not SerialPort.IsOpen.
        If _Schnittstelle_Geöffnet Then
            Try

                'Timeout-Flag löschen
                _Timeout_aufgetreten = False

                'Puffer lehren
                FlushBuffer()

                'Port schließen
                If _Schnittstelle.IsOpen Then
                    _Schnittstelle.Close()
                End If

                'Flag setzen
                _Schnittstelle_Geöffnet = False

            Catch ex As Exception
                If Not TypeOf ex Is System.Threading.ThreadAbortException Then
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler beim Schließen der Schnittstelle (seriell)!" & Environment.NewLine & Environment.NewLine & "Meldung: " & ex.Message, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
                End If
            End Try

        End If

    End Sub

    ''' <summary>
    ''' WriteTimeout is in milliseconds, and -1 waits without a limit. With ASCII encoding,
    ''' non-ASCII characters are sent as "?". Any exception from Write is counted as a timeout.
    ''' </summary>
    Public Function Sende_Daten(ByVal Daten As String, Optional ByVal Timeout As Integer = -1) As Boolean

        'Timeout-Flag
        _Timeout_aufgetreten = False

        'Senden mit Timeout
        _Schnittstelle.WriteTimeout = Timeout
        Try
            _Schnittstelle.Write(Daten)
        Catch ex As Exception
            _Timeout_aufgetreten = True : Return False
        End Try

        Return True

    End Function

    Public Function Empfange_Daten(ByRef Daten As String, Optional ByVal Endzeichen As Integer = -1, Optional ByVal Timeout As Integer = -1, Optional ByVal Flush_Buffer_falls_kein_Endzeichen_angegeben As Boolean = True) As Boolean

        'Initialisierung
        Daten = "" : _Timeout_aufgetreten = False

        'Empfang mit Timeout
        _Schnittstelle.ReadTimeout = Timeout
        Try
            If Endzeichen > -1 Then
                ' ReadTo returns the text before the end character and consumes that character.
                ' For example, Endzeichen 13 with "OK" plus CR in the buffer gives "OK".
                Daten = _Schnittstelle.ReadTo(Chr(Endzeichen).ToString)
            Else
                ' ReadExisting does not wait, so the result can be "" and ReadTimeout has no
                ' effect here. The flush then drops whatever arrives afterwards.
                Daten = _Schnittstelle.ReadExisting
                If Flush_Buffer_falls_kein_Endzeichen_angegeben Then
                    FlushBuffer()
                End If
            End If
        Catch ex As Exception
            _Timeout_aufgetreten = True : Return False
        End Try

        Return True

    End Function

    Public ReadOnly Property Timeout_aufgetreten() As Boolean
        Get
            Return _Timeout_aufgetreten
        End Get
    End Property

    ''' <summary>
    ''' Exposes the underlying port. Changes made through it bypass _Schnittstelle_Geöffnet and
    ''' _Timeout_aufgetreten.
    ''' </summary>
    Public ReadOnly Property SerialPort() As SerialPort
        Get
            Return _Schnittstelle
        End Get
    End Property

#End Region

End Class
