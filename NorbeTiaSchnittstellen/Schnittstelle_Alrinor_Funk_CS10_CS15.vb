' Drives a 2450 radio module through a native driver DLL and carries the payload over a serial
' port. Öffnen switches the radio on, sets its transceiver mode and its channel, and then opens
' the serial link. Schließen closes the serial link and then switches the radio off. Sending,
' receiving, flushing and the timeout flag are handed straight to the contained
' Schnittstelle_Seriell object. The only state shared between these calls is the
' _Schnittstelle_Geöffnet flag, which decides whether Schließen does anything. Each non-OK driver
' result in Öffnen and Schließen is turned into text and shown in a message box.
Imports System.IO.Ports
Imports NorbeTia.Basis

Public NotInheritable Class Schnittstelle_Alrinor_Funk_CS10_CS15

    '################################################################################
    '################# Deklarationen (Funktionsaufrufe) #############################
    '################################################################################

#Region "Deklarationen (Funktionsaufrufe)"

    ''' <summary>
    ''' Holds the driver entry points and the enums they exchange; each driver function returns a
    ''' Radio2450ResultT code, and callers here treat anything other than RADIO2450_OK as failure.
    ''' </summary>
    Public NotInheritable Class NativeMethods

        'RadioTransceiverModeT
        Public Enum RadioTransceiverModeT
            ''' <summary>
            ''' These values are passed unchanged to SetRadioMode; Öffnen uses REMOTE when the
            ''' caller gives no mode.
            ''' </summary>
            RADIO2450_REMOTE = 0
            RADIO2450_BASE = 1
        End Enum

        'Radio2450ResultT
        Friend Enum Radio2450ResultT
            ''' <summary>
            ''' Codes 07 to 09 are not defined here. Radio2450ResultT_zu_String has one case for
            ''' each of these eight members.
            ''' </summary>
            RADIO2450_OK = 00
            RADIO2450_NO_RESPONSE = 01
            RADIO2450_WRITE_ERROR = 02
            RADIO2450_BAD_RESULT = 03
            RADIO2450_INVALID_PARAM = 04
            RADIO2450_GPIO_FAULT = 05
            RADIO2450_PORT_FAULT = 06
            RADIO2450_GENERIC_ERROR = 10
        End Enum

        'RadioChannelRangeT
        Friend Enum RadioChannelRangeT
            ''' <summary>
            ''' Öffnen passes Kanal straight to the driver without comparing it with these bounds.
            ''' </summary>
            RADIO2450_CHANNEL_MIN = 0
            RADIO2450_CHANNEL_MAX = 15
        End Enum

        '    Radio2450ResultT SwitchOnRadio2450(UINT uiTimeOut = 1000);
        <System.Runtime.InteropServices.DllImport("Wit2450Driver.dll", EntryPoint:="?SwitchOnRadio2450@@YA?AW4Radio2450ResultT@@I@Z")>
        Friend Shared Function SwitchOnRadio2450(Optional ByVal uiTimeOut As UInteger = 1000) As Radio2450ResultT
        End Function

        '    Radio2450ResultT SwitchOffRadio2450();
        <System.Runtime.InteropServices.DllImport("Wit2450Driver.dll", EntryPoint:="?SwitchOffRadio2450@@YA?AW4Radio2450ResultT@@XZ")>
        Friend Shared Function SwitchOffRadio2450() As Radio2450ResultT
        End Function

        '    Radio2450ResultT GetChannelRadio2450(UINT& puiChannelNum);
        <System.Runtime.InteropServices.DllImport("Wit2450Driver.dll", EntryPoint:="?GetChannelRadio2450@@YA?AW4Radio2450ResultT@@PAI@Z")>
        Friend Shared Function GetChannelRadio2450(ByRef puiChannelNum As UInteger) As Radio2450ResultT
        End Function

        '    Radio2450ResultT SetChannelRadio2450(UINT  puiChannelNum);
        <System.Runtime.InteropServices.DllImport("Wit2450Driver.dll", EntryPoint:="?SetChannelRadio2450@@YA?AW4Radio2450ResultT@@I@Z")>
        Friend Shared Function SetChannelRadio2450(ByVal puiChannelNum As UInteger) As Radio2450ResultT
        End Function

        '    Radio2450ResultT GetRadioMode(RadioTransceiverModeT& peRadioMode);
        <System.Runtime.InteropServices.DllImport("Wit2450Driver.dll", EntryPoint:="?GetRadioMode@@YA?AW4Radio2450ResultT@@PAW4RadioTransceiverModeT@@@Z")>
        Friend Shared Function GetRadioMode(ByRef peRadioMode As RadioTransceiverModeT) As Radio2450ResultT
        End Function

        '    Radio2450ResultT SetRadioMode(RadioTransceiverModeT  eRadioMode);
        <System.Runtime.InteropServices.DllImport("Wit2450Driver.dll", EntryPoint:="?SetRadioMode@@YA?AW4Radio2450ResultT@@W4RadioTransceiverModeT@@@Z")>
        Friend Shared Function SetRadioMode(ByVal eRadioMode As RadioTransceiverModeT) As Radio2450ResultT
        End Function

        '    Radio2450ResultT SaveRadio2450Settings();
        <System.Runtime.InteropServices.DllImport("Wit2450Driver.dll", EntryPoint:="?SaveRadio2450Settings@@YA?AW4Radio2450ResultT@@XZ")>
        Friend Shared Function SaveRadio2450Settings() As Radio2450ResultT
        End Function

        '    void SetTimeOutForResponse(int uiTimeOutForRsponse);
        <System.Runtime.InteropServices.DllImport("Wit2450Driver.dll", EntryPoint:="?SetTimeOutForResponse@@YAXH@Z")>
        Friend Shared Sub SetTimeOutForResponse(ByVal uiTimeOutForRsponse As Integer)
        End Sub

    End Class

#End Region

    '################################################################################
    '################# Interne Variablen und Konstanten #############################
    '################################################################################

#Region "Interne Variablen und Konstanten"

    ''' <summary>
    ''' Becomes True only after every step of Öffnen has run. Schließen acts only while it is True
    ''' and resets it at the end.
    ''' </summary>
    Private _Schnittstelle_Geöffnet As Boolean = False
    ''' <summary>
    ''' Created once with this object and reused for every open and close cycle.
    ''' </summary>
    Private _Serielle_Schnittstelle As New NorbeTia.Schnittstellen.Schnittstelle_Seriell

#End Region

    '################################################################################
    '################# Funktionen ###################################################
    '################################################################################

#Region "Funktionen"

    ''' <summary>
    ''' Maps each result code to its name and number, e.g. RADIO2450_PORT_FAULT gives "PORT FAULT
    ''' (6)". A value outside the eight cases matches no branch and returns "".
    ''' </summary>
    Private Shared Function Radio2450ResultT_zu_String(ByVal result As NativeMethods.Radio2450ResultT) As String

        Dim Ergebnis As String = ""

        Select Case result

            Case NativeMethods.Radio2450ResultT.RADIO2450_BAD_RESULT
                Ergebnis = "BAD RESULT (3)"

            Case NativeMethods.Radio2450ResultT.RADIO2450_GENERIC_ERROR
                Ergebnis = "GENERIC ERROR (10)"

            Case NativeMethods.Radio2450ResultT.RADIO2450_GPIO_FAULT
                Ergebnis = "GPIO FAULT (5)"

            Case NativeMethods.Radio2450ResultT.RADIO2450_INVALID_PARAM
                Ergebnis = "INVALID PARAM (4)"

            Case NativeMethods.Radio2450ResultT.RADIO2450_NO_RESPONSE
                Ergebnis = "NO RESPONSE (1)"

            Case NativeMethods.Radio2450ResultT.RADIO2450_OK
                Ergebnis = "OK (0)"

            Case NativeMethods.Radio2450ResultT.RADIO2450_PORT_FAULT
                Ergebnis = "PORT FAULT (6)"

            Case NativeMethods.Radio2450ResultT.RADIO2450_WRITE_ERROR
                Ergebnis = "WRITE ERROR (2)"

        End Select

        Return Ergebnis

    End Function

    ''' <summary>
    ''' Builds the message from Ortbeschreibung, the fixed " (Funk: Alrinor CS)!" suffix, a blank
    ''' line and the code text from Radio2450ResultT_zu_String, then shows it with an OK button
    ''' only.
    ''' </summary>
    Private Shared Sub Fehlermeldung_Rückgabewert(ByVal Ortbeschreibung As String, ByVal result As NativeMethods.Radio2450ResultT)

        Dim Meldungstext As String

        'Meldungstext zusammenstellen
        Meldungstext = Radio2450ResultT_zu_String(result)

        'Meldung anzeigen
        Funktionen.Messagebox_mit_Standardbuttons_anzeigen(Ortbeschreibung & " (Funk: Alrinor CS)!" & Environment.NewLine & Environment.NewLine & "Rückgabewert des Funktreibers: " & Meldungstext, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)

    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: radio on, mode, channel, then the serial port. The first
    ''' driver step that does not return OK shows its code and returns False, so later steps are not
    ''' attempted. Defaults are channel 0, COM2 and REMOTE mode.
    ''' </summary>
    Public Function Öffnen(Optional ByVal Kanal As Integer = 0, Optional ByVal COM_Port As String = "COM2", Optional ByVal RadioTransceiverMode As NativeMethods.RadioTransceiverModeT = NativeMethods.RadioTransceiverModeT.RADIO2450_REMOTE) As Boolean

        Dim Rückgabewert_Funktionsaufruf As NativeMethods.Radio2450ResultT

        Try

            'Wenn die Schnittstelle bereits offen ist, dann zuerst schließen
            If _Schnittstelle_Geöffnet Then
                ' Reopening first runs the full close, so the serial port and the radio are shut
                ' before the new settings are applied.
                Schließen()
            End If

            'Initialisieren (Rückgabewert des Funktionsaufrufes)
            Rückgabewert_Funktionsaufruf = NativeMethods.Radio2450ResultT.RADIO2450_NO_RESPONSE

            'Funk einschalten
            Rückgabewert_Funktionsaufruf = NativeMethods.SwitchOnRadio2450()
            ' SwitchOnRadio2450 is called without an argument, so the optional timeout of 1000
            ' declared on the import is passed.
            If Not Rückgabewert_Funktionsaufruf = NativeMethods.Radio2450ResultT.RADIO2450_OK Then
                Fehlermeldung_Rückgabewert("", Rückgabewert_Funktionsaufruf)
                Return False
            End If

            'Radio Mode festlegen
            Rückgabewert_Funktionsaufruf = NativeMethods.SetRadioMode(RadioTransceiverMode)
            If Not Rückgabewert_Funktionsaufruf = NativeMethods.Radio2450ResultT.RADIO2450_OK Then
                ' Concatenating the enum adds its number to the text, e.g. "1" for RADIO2450_BASE.
                Fehlermeldung_Rückgabewert("Fehler beim Öffnen der Schnittstelle (SetRadioMode: " & RadioTransceiverMode & ")", Rückgabewert_Funktionsaufruf)
                Return False
            End If

            'Funk-Kanal festlegen
            Rückgabewert_Funktionsaufruf = NativeMethods.SetChannelRadio2450(Kanal)
            ' Kanal is an Integer and is converted implicitly to the driver's UInteger channel
            ' parameter.
            If Not Rückgabewert_Funktionsaufruf = NativeMethods.Radio2450ResultT.RADIO2450_OK Then
                Fehlermeldung_Rückgabewert("Fehler beim Öffnen der Schnittstelle (SetChannelRadio2450: " & Kanal & ")", Rückgabewert_Funktionsaufruf)
                Return False
            End If

            'Serielle Schnittstelle öffnen
            _Serielle_Schnittstelle.Öffnen(COM_Port, 115200, Parity.None, 8, StopBits.One, Handshake.RequestToSendXOnXOff, True)

            'Flag setzen
            _Schnittstelle_Geöffnet = True

        Catch ex As Exception

            ' A thread abort is not reported in a dialog; every other exception is shown with its
            ' message, and False is returned in both cases.
            If Not TypeOf ex Is System.Threading.ThreadAbortException Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler beim Öffnen der Schnittstelle (Funk: Alrinor CS)!" & Environment.NewLine & Environment.NewLine & "Meldung: " & ex.Message, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
            End If
            Return False

        End Try

        ' Reached only after the serial port has been opened and the flag has been set.
        Return True

    End Function

    ''' <summary>
    ''' Does nothing unless the flag is set. The serial port is closed before the radio is switched
    ''' off.
    ''' </summary>
    Public Sub Schließen()

        Dim Rückgabewert_Funktionsaufruf As NativeMethods.Radio2450ResultT

        Try

            'Wenn die Schnittstelle geöffnet ist
            If _Schnittstelle_Geöffnet Then

                'Serielle Schnittstelle schließen
                _Serielle_Schnittstelle.Schließen()

                'Initialisieren (Rückgabewert des Funktionsaufrufes)
                Rückgabewert_Funktionsaufruf = NativeMethods.Radio2450ResultT.RADIO2450_NO_RESPONSE

                'Funk deaktivieren
                Rückgabewert_Funktionsaufruf = NativeMethods.SwitchOffRadio2450()
                ' A non-OK switch-off result is only reported. The flag is still cleared below, so
                ' a later Öffnen will not try to close again. An exception raised before that
                ' point leaves the flag True.
                If Not Rückgabewert_Funktionsaufruf = NativeMethods.Radio2450ResultT.RADIO2450_OK Then
                    Fehlermeldung_Rückgabewert("", Rückgabewert_Funktionsaufruf)
                End If

                'Flag setzen
                _Schnittstelle_Geöffnet = False

            End If

        Catch ex As Exception

            If Not TypeOf ex Is System.Threading.ThreadAbortException Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler beim Schließen der Schnittstelle (Funk: Alrinor CS)!" & Environment.NewLine & Environment.NewLine & "Meldung: " & ex.Message, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Timeout is in milliseconds, and -1 waits without a limit. Returns False if the write throws.
    ''' </summary>
    Public Function Sende_Daten(ByVal Daten As String, Optional ByVal Timeout As Integer = -1) As Boolean
        Return _Serielle_Schnittstelle.Sende_Daten(Daten, Timeout)
    End Function

    ''' <summary>
    ''' Endzeichen is a character code. With -1, only the text already buffered is returned and the
    ''' rest of the buffer is discarded.
    ''' </summary>
    Public Function Empfange_Daten(ByRef Daten As String, Optional ByVal Endzeichen As Integer = -1, Optional ByVal Timeout As Integer = -1) As Boolean
        Return _Serielle_Schnittstelle.Empfange_Daten(Daten, Endzeichen, Timeout)
    End Function

    Public Sub FlushBuffer()
        _Serielle_Schnittstelle.FlushBuffer()
    End Sub

    ''' <summary>
    ''' Reflects the latest send or receive on the serial object. It is set by any exception in
    ''' those calls, not only by a timeout.
    ''' </summary>
    Public ReadOnly Property Timeout_aufgetreten() As Boolean
        Get
            Return _Serielle_Schnittstelle.Timeout_aufgetreten
        End Get
    End Property

#End Region

End Class
