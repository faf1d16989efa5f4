' Drives one kind of measuring instrument through the inherited SchnittstellenManager send and
' receive methods by exchanging short text frames, and implements the Tachymeter_Basis operations
' for it. Most frames are built by TOPCON.Generiere_Befehl, while a few are assembled here from
' STX and the hEndzS terminator. Replies are judged either by an ACK "006" prefix or by a leading
' "Q" followed by fields at fixed character positions. Aiming, automatic IR measuring and starting
' tracking first obtain a prism lock through auf_Prisma_einloggen, which polls Lockstatus.
' Tracking runs on a background thread that fills the _Trackingmodus_ fields until
' Trackingmodus_ausschalten clears the shared active flag.
Imports System.IO.Ports
Imports System.Threading

Public Class TOPCON_PS
    Inherits Tachymeter_Basis

    ''' <summary>
    ''' Default receive timeout in milliseconds; the measuring, lock-search and tracking reads pass
    ''' their own longer or shorter limits.
    ''' </summary>
    Private _Timeout_ms As Integer = 5000
    ''' <summary>
    ''' ETX, CR and LF, appended to the frames built here by hand (Lockstatus, the search in
    ''' auf_Prisma_einloggen, the tracking acknowledgement and stop frame) instead of going through
    ''' TOPCON.Generiere_Befehl.
    ''' </summary>
    Private hEndzS As String = Chr(3) & vbCr & vbLf
    ''' <summary>
    ''' Passed as the second argument to the receive calls for command replies; Lockstatus,
    ''' ATR_Lock_An_Aus and the search acknowledgement pass 3 instead.
    ''' </summary>
    Private nEndzE As Integer = 10
    ''' <summary>
    ''' Remembers the last IR or RL mode so that ZBA0 or ZBA1 is sent only when the mode changes;
    ''' the starting value equals neither, so the first IR or RL measurement always sends its switch
    ''' command, and Winkel_W measurements leave it unchanged.
    ''' </summary>
    Private _letzter_Messmodus As Parameter.Messmodus = Parameter.Messmodus.aktueller_Modus 'damit es keinen Konflikt gibt beim ZB schalten
    ''' <summary>
    ''' True while auf_Prisma_einloggen is still searching for a lock; exposed through
    ''' Prismensuche_läuft.
    ''' </summary>
    Private _Prismensuche_läuft As Boolean = False
    ''' <summary>
    ''' Abort request set by Prismensuche_abbrechen or Prismensuche(Abbrechen) and polled inside the
    ''' search loop.
    ''' </summary>
    Private _Prismensuche_abbrechen As Boolean = False

    'für das MessTracking:
    Private _Trackingmodus_S As Double = 0
    ''' <summary>
    ''' Together with _Trackingmodus_S, holds the latest values written by the Trackingmodus thread;
    ''' zero means no reading yet, which Trackingmodus_einschalten relies on while it waits for the
    ''' first distance.
    ''' </summary>
    Private _Trackingmodus_R As Double = 0
    Private _Trackingmodus_Z As Double = 0
    ''' <summary>
    ''' Loop condition of the tracking thread: set by Trackingmodus_einschalten, cleared by
    ''' Trackingmodus_ausschalten, or cleared by the thread itself when its start command is not
    ''' acknowledged.
    ''' </summary>
    Private _Trackingmodus_aktiv As Boolean = False
    ''' <summary>
    ''' Kept so that Trackingmodus_ausschalten can Join the running thread.
    ''' </summary>
    Private _thdTrackingmodus As System.Threading.Thread


    ''' <summary>
    ''' Selects this instrument type and sets a 4800 baud default on the inherited interface
    ''' settings.
    ''' </summary>
    Public Sub New()
        _Tachymetertyp = eTachymetertypen.TOPCON_PS
        Baudrate = 4800
    End Sub

#Region "Eigenschaften"

    ''' <summary>
    ''' Each capability override in this region reports True for this instrument.
    ''' </summary>
    Public Overrides ReadOnly Property unterstützt_Anfahren() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property unterstützt_Telemetrie() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property unterstützt_Batteriestatus() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property unterstützt_Prisma_einloggen() As Boolean
        Get
            Return True
        End Get
    End Property


    Public Overrides ReadOnly Property unterstützt_Tracklight() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property unterstützt_Laserpointer() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property unterstützt_Trackingmodus() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Turns the instrument toward a target direction and zenith: it locks onto the prism, measures
    ''' the current angles, sends the differences as one move command, and reads one reply without
    ''' evaluating it. Any failing step, whether port, lock, angle measurement or tracklight, ends
    ''' the method silently.
    ''' </summary>
    Public Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)
        Dim dA_S As Double
        Dim dA_R As Double
        Dim dA_Z As Double

        If Not SchnittstellenManager_Öffnen(True) Then
            Exit Sub
        End If

        Statusmeldung(eStatusmeldung.Punkt_anfahren)

        Dim result As Integer = auf_Prisma_einloggen()

        ' Only a successful lock (0) continues; -1, -2 and 1 end the method without a move.
        If result = 0 Then
            If Messen(Parameter.Messmodus.Winkel_W, dA_R, dA_S, dA_Z) Then
                Dim drda_r, drda_z As Double
                ' When Parameter.Sollwertabsteckung_Interpretiert is FEHLER, the current zenith
                ' replaces the target, so the vertical difference becomes zero and only the
                ' direction changes.
                If Parameter.Sollwertabsteckung_Interpretiert = Parameter.eSollwertabsteckung.FEHLER Then
                    dZenit = dA_Z
                End If
                ' The two differences use opposite orders: direction is target minus current,
                ' zenith is current minus target, and each sign goes into the command as computed.
                drda_r = dRichtung - dA_R
                drda_z = dA_Z - dZenit

                'Stellenumbruch: (statt den Befehl mit 7 feste sendezeichen ausgeführt, sende ich nun die richtige Anzahl Zeichen) 

                Dim sendezeichen_R As String = LTrim(Str(Int((Math.Abs(drda_r) * 10000) + 0.5)))
                ' The difference is scaled by 10000, rounded half up and turned into digits (LTrim
                ' drops the leading space Str gives positive numbers); longer strings keep their
                ' first 7 digits and shorter ones are zero-padded to 7. Example: 0.1234 gives
                ' 1234, then "0001234", then "+0001234".
                If sendezeichen_R.Length > 7 Then
                    sendezeichen_R = Left(sendezeichen_R, 7)
                Else
                    sendezeichen_R = NorbeTia.Basis.Funktionen.String_anhand_Zeichen_und_Anzahl("0", 7 - sendezeichen_R.Length) & sendezeichen_R
                End If
                If drda_r < 0 Then
                    sendezeichen_R = "-" & sendezeichen_R
                Else
                    sendezeichen_R = "+" & sendezeichen_R
                End If


                ' Same formatting for the zenith; for example, current 100.0 and target 99.95 give
                ' 0.05, which becomes 500 and then "+0000500".
                Dim sendezeichen_Z As String = LTrim(Str(Int((Math.Abs(drda_z) * 10000) + 0.5)))
                If sendezeichen_Z.Length > 7 Then
                    sendezeichen_Z = Left(sendezeichen_Z, 7)
                Else
                    sendezeichen_Z = NorbeTia.Basis.Funktionen.String_anhand_Zeichen_und_Anzahl("0", 7 - sendezeichen_Z.Length) & sendezeichen_Z
                End If
                If drda_z < 0 Then
                    sendezeichen_Z = "-" & sendezeichen_Z
                Else
                    sendezeichen_Z = "+" & sendezeichen_Z
                End If

                'end Stellenumbruch


                If Tracklight_An_Aus(True) = 0 Then
                    SchnittstellenManager_sende_Daten(
                        TOPCON.Generiere_Befehl("T10" & sendezeichen_Z & sendezeichen_R & "g"), 5000)
                    NorbeTia.Basis.Funktionen.TastInk(0.05)
                    Dim drückeWeiter As String = String.Empty
                    SchnittstellenManager_empfange_Daten(drückeWeiter, nEndzE, _Timeout_ms)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Measures in the given mode and writes distance, direction and zenith through ByRef. IR and
    ''' RL run a distance measurement, Winkel_W reads angles only, and any other mode returns False
    ''' with the outputs untouched. einloggen carries the state: 2 means ready to measure and 1
    ''' means a reply was parsed.
    ''' </summary>
    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean
        Dim einloggen As Integer = 0
        Dim bPrismaGefunden As Boolean = False
        Dim empfang As String = String.Empty
        Dim empfang_final As String = String.Empty

        Dim result As Boolean
        If Not SchnittstellenManager_Öffnen(True) Then Return False

        Statusmeldung(eStatusmeldung.Messung_erfolgt)

        Select Case Messmodus
            Case Parameter.Messmodus.IR_Standard_I, Parameter.Messmodus.RL_Standard_R
                Select Case Messmodus
                    Case Parameter.Messmodus.IR_Standard_I

                        ' For IR with a chosen prism, its constant is written to the instrument
                        ' first; dots become commas before CDbl, so the string is parsed with a
                        ' comma as the decimal separator. Example: "-0.030" becomes -30 after
                        ' scaling by 1000, and Add_Schreiben sends "ZP1-30". A failure shows a
                        ' message and returns False before any measurement.
                        If Not gewähltes_Prisma() Is Nothing Then
                            Try
                                Dim add As String = gewähltes_Prisma.Additionskonstante
                                Dim add_formatiert As String = NorbeTia.Basis.Funktionen.Runden(CDbl(add.Replace(".", ",")) * 1000, 0)
                                Add_Schreiben(add_formatiert)

                                Globale_Objekte.Tachymeter_letzte_Messung_Prismenname = gewähltes_Prisma.Bezeichnung
                                Try
                                    Globale_Objekte.Tachymeter_letzte_Messung_Prismenkonstante = CDbl(add.Replace(".", ","))
                                Catch ex As Exception : End Try

                            Catch ex As System.Exception
                                If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                                NorbeTia.Basis.Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Der Wert für die Prismenkonstante konnte nicht gesetzt werden!" & Environment.NewLine &
                                                        "Bitte überprüfen Sie das im Programm ausgewählte Prisma." & Environment.NewLine & Environment.NewLine &
                                                        "Fehler: " & ex.Message,
                                         MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
                                Return False
                            End Try
                        End If
                        'zurück schalten in I-Modus:
                        If _letzter_Messmodus <> Parameter.Messmodus.IR_Standard_I Then
                            result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("ZBA0"), 5000)
                        End If
                        ' The automatic lock runs only when Tachymeter_Basis.automatisch_Einloggen
                        ' is set; its success code 0 is mapped to 2, while failure codes remain
                        ' and skip the measurement loop.
                        If Messmodus = Parameter.Messmodus.IR_Standard_I Then
                            If Tachymeter_Basis.automatisch_Einloggen Then
                                einloggen = auf_Prisma_einloggen()
                                If einloggen = 0 Then einloggen = 2
                            Else
                                einloggen = 2
                            End If
                        Else
                            einloggen = 2
                        End If
                    Case Else
                        If _letzter_Messmodus <> Parameter.Messmodus.RL_Standard_R Then
                            result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("ZBA1"), 5000)
                        End If
                        ' RL measurements record a prism constant of 0 and never lock.
                        Globale_Objekte.Tachymeter_letzte_Messung_Prismenkonstante = 0
                        einloggen = 2
                End Select

                If einloggen = 2 Then
                    ' Repeats the measure command until a "Q" reply arrives or 60 s have passed.
                    ' After an ACK "006" reply, the result is read with an 8 s limit, and a "*" in
                    ' its third character only beeps before the loop sends again. Without the ACK,
                    ' one more read is taken before the next try.
                    Dim watchTimeoutMessung As New Stopwatch : watchTimeoutMessung.Start()
                    Do
                        result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("C10"), 5000)
                        result = SchnittstellenManager_empfange_Daten(empfang, nEndzE, _Timeout_ms)
                        If result = True AndAlso InStr(empfang, Chr(6) & "006") > 0 Then
                            result = SchnittstellenManager_empfange_Daten(empfang_final, nEndzE, 8000)
                            If result = True Then
                                If Mid(empfang_final, 3, 1) = "*" Then
                                    Beep()
                                Else
                                    If Mid(empfang_final, 1, 1) = "Q" Then bPrismaGefunden = True
                                End If
                            End If
                        Else
                            result = SchnittstellenManager_empfange_Daten(empfang, nEndzE, _Timeout_ms)
                        End If
                    Loop Until bPrismaGefunden = True Or watchTimeoutMessung.ElapsedMilliseconds > 60000
                    watchTimeoutMessung.Stop()

                    ' The outputs are zeroed before parsing, so a reply that fails the checks
                    ' returns zeros.
                    dStrecke = 0
                    dRichtung = 0
                    dZenit = 0
                    einloggen = 0

                    If Left(empfang_final, 1) = "Q" Then
                        If bPrismaGefunden Then
                            ' Fixed layout: character 1 is "Q", 2–11 the distance, 12 "m", 13–20
                            ' the zenith, 21–29 the direction, 30 "g". Example: distance
                            ' "0000123456" gives 12.3456 and zenith "09500000" gives 95.0.
                            If Mid(empfang_final, 12, 1) = "m" And Mid(empfang_final, 30, 1) = "g" Then
                                dStrecke = Val(Mid(empfang_final, 2, 10)) / 10000
                                dZenit = Val(Mid(empfang_final, 13, 8)) / 100000
                                dRichtung = Val(Mid(empfang_final, 21, 9)) / 100000
                                einloggen = 1
                            End If
                        End If
                    End If
                End If
                ' The mode is recorded even when the measurement failed, so the next call in the
                ' same mode skips the switch command.
                _letzter_Messmodus = Messmodus
            Case Parameter.Messmodus.Winkel_W
                ' For angle-only measurement two replies are read after the command; the second
                ' must start with "Q" and have "g" at character 25. The zenith is taken from 2–9
                ' and the direction from 10–18, each divided by 100000.
                result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("C30"), 5000)
                NorbeTia.Basis.Funktionen.TastInk(0.1)
                If result = True Then
                    result = SchnittstellenManager_empfange_Daten(empfang, nEndzE, _Timeout_ms)
                End If

                NorbeTia.Basis.Funktionen.TastInk(0.1)
                If result = True Then
                    result = SchnittstellenManager_empfange_Daten(empfang_final, nEndzE, _Timeout_ms)
                End If

                dStrecke = 0
                dRichtung = 0
                dZenit = 0
                einloggen = 0

                If Left(empfang_final, 1) = "Q" Then
                    If result = True Then
                        If Mid(empfang_final, 25, 1) = "g" Then
                            dZenit = Val(Mid(empfang_final, 2, 8)) / 100000
                            dRichtung = Val(Mid(empfang_final, 10, 9)) / 100000
                            einloggen = 1
                        End If
                    End If
                End If
        End Select
        Return einloggen > 0
    End Function

    ''' <summary>
    ''' Reuses Messen in Winkel_W mode; the literal 0 passed for the ByRef distance sends that
    ''' output to a temporary, where it is discarded. An exception zeroes both angles and returns
    ''' False; otherwise Exit Function returns the value assigned to the function name.
    ''' </summary>
    Public Overrides Function Richtung_und_Zenitwinkel_messen(ByRef Richtung As Double, ByRef Zenit As Double) As Boolean

        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return False


        Try
            Richtung_und_Zenitwinkel_messen = Messen(Parameter.Messmodus.Winkel_W, Richtung, 0, Zenit)
        Catch ex As Exception
            If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
            GoTo fehler
        End Try

        Exit Function

fehler:
        Richtung = 0
        Zenit = 0

        Return False
    End Function


    ''' <summary>
    ''' Asks whether the prism lock is held: sends the raw "O81" frame, reads two short replies,
    ''' then acknowledges with STX, ACK, "08". The lock counts as held only when characters 3–4 of
    ''' the second reply read as 2, for example "02"; an empty reply after a failed read gives
    ''' Val("") = 0 and so False.
    ''' </summary>
    Public Overrides Function Lockstatus() As Boolean
        Dim result As Boolean
        Dim empfang As String = String.Empty
        Dim empfang_final As String = String.Empty

        If SchnittstellenManager_Öffnen(True) = False Then
            Return False
        End If

        result = SchnittstellenManager_sende_Daten(Chr(2) & "O81" & hEndzS, 5000)
        If result = True Then
            result = SchnittstellenManager_empfange_Daten(empfang, 3, _Timeout_ms)
        End If
        If result = True Then
            result = SchnittstellenManager_empfange_Daten(empfang_final, 3, _Timeout_ms)
        End If
        'Aktivierung finden
        If result = True Then
            result = SchnittstellenManager_sende_Daten(Chr(2) & Chr(6) & "08" & hEndzS, 5000)
        End If
        Return (Val(Mid(empfang_final, 3, 2)) = 2)
    End Function

    ''' <summary>
    ''' Only switching off talks to the instrument, sending T30 and reading a short reply; switching
    ''' on sends nothing. Both cases return True whatever the reply, and False comes back only when
    ''' the port cannot be opened for switching off.
    ''' </summary>
    Public Overrides Function ATR_Lock_An_Aus(Einschalten As Boolean) As Boolean
        Dim result As Boolean

        If Not Einschalten Then
            If SchnittstellenManager_Öffnen(True) = False Then Return False

            Dim empfang As String = String.Empty

            result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("T30"), 5000)
            If result = True Then result = SchnittstellenManager_empfange_Daten(empfang, 3, _Timeout_ms)

        End If

        Return True
    End Function

    ''' <summary>
    ''' Waits for a prism lock and returns 0 when locked, -1 when the interface cannot be opened, -2
    ''' when aborted, and 1 when 45 s pass without a lock. Each unlocked pass reports the search
    ''' status and lets UI events run. The "Kt93" frame is sent only on the first unlocked pass,
    ''' with up to 45 s for its reply, followed by the STX, ACK, "08" acknowledgement.
    ''' </summary>
    Public Overrides Function auf_Prisma_einloggen() As Integer
        If SchnittstellenManager_Öffnen(True) = False Then
            Return -1
        End If

        Dim endergebnis As Integer = 1
        Dim result As Boolean
        Dim empfang As String = String.Empty

        Dim watchTimeoutMessung As New Stopwatch : watchTimeoutMessung.Start()
        Dim intKompensatorEinstellungen_ändern As Integer = 0
        Do
            If Lockstatus() Then endergebnis = 2

            If endergebnis = 2 Then
                _Prismensuche_läuft = False
            Else
                _Prismensuche_läuft = True
                ' The abort flag is cleared on each unlocked pass, so a request made before such a
                ' pass is dropped and only one made during the pass's waits and
                ' Application.DoEvents ends the search. On a locked pass the flag is not cleared,
                ' yet it is still checked below.
                _Prismensuche_abbrechen = False
                NorbeTia.Basis.Funktionen.TastInk(1.0)
                Statusmeldung(eStatusmeldung.Prisma_suchen)
                If intKompensatorEinstellungen_ändern = 0 Then
                    result = SchnittstellenManager_sende_Daten(Chr(2) & "Kt93" & hEndzS, 5000)
                    If result = True Then
                        result = SchnittstellenManager_empfange_Daten(empfang, 3, 45000)
                    End If
                    'Aktivierung finden
                    If result = True Then
                        result = SchnittstellenManager_sende_Daten(Chr(2) & Chr(6) & "08" & hEndzS, 5000)
                    End If
                    intKompensatorEinstellungen_ändern = 1
                    NorbeTia.Basis.Funktionen.TastInk(3.0)
                End If
                Application.DoEvents()
            End If

            ' An abort sends T30, the same frame ATR_Lock_An_Aus sends when switching off, and
            ' returns -2.
            If _Prismensuche_abbrechen Then
                result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("T30"), 5000)
                endergebnis = -2
                Exit Do
            End If
        Loop Until endergebnis = 2 Or watchTimeoutMessung.ElapsedMilliseconds > 45000
        watchTimeoutMessung.Stop()

        _Prismensuche_läuft = False

        ' The internal code 2 for "locked" is reported to callers as 0.
        If endergebnis = 2 Then
            Return 0
        Else
            Return endergebnis
        End If
    End Function

    Public Overrides ReadOnly Property Prismensuche_läuft() As Boolean
        Get
            Return _Prismensuche_läuft
        End Get
    End Property

    ''' <summary>
    ''' Only sets the flag; a running search notices it at the end of its current pass.
    ''' </summary>
    Public Overrides Sub Prismensuche_abbrechen()
        _Prismensuche_abbrechen = True
    End Sub

    ''' <summary>
    ''' Reads the battery level: the digit after "Q" in the second reply maps 0→1, 1→0.75, 2→0.5 and
    ''' 3→0.25, while any other result, including a failed read, gives 0.
    ''' </summary>
    Public Overrides Function Batteriestatus() As Double
        If SchnittstellenManager_Öffnen(True) = False Then
            Return 0.0
        End If

        Dim result As Boolean


        Dim empfang As String = String.Empty
        Dim empfang_final As String = String.Empty

        result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("C51"), 5000)
        NorbeTia.Basis.Funktionen.TastInk(0.05)
        If result = True Then result = SchnittstellenManager_empfange_Daten(empfang, nEndzE, _Timeout_ms)
        NorbeTia.Basis.Funktionen.TastInk(0.5)
        If result = True Then result = SchnittstellenManager_empfange_Daten(empfang_final, nEndzE, _Timeout_ms)

        If Left(empfang_final, 1) = "Q" Then
            Dim wert As String = Mid(empfang_final, 2, 1)
            If IsNumeric(wert) Then
                Select Case wert
                    Case "0"
                        Return 1
                    Case "1"
                        Return 0.75
                    Case "2"
                        Return 0.5
                    Case "3"
                        Return 0.25
                    Case Else
                        Return 0
                End Select
            End If
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Returns 0 when the reply starts with ACK, "006", ETX, -1 for any other or missing reply, and
    ''' -2 when the interface cannot be opened.
    ''' </summary>
    Public Overrides Function Tracklight_An_Aus(Einschalten As Boolean) As Integer
        If SchnittstellenManager_Öffnen(True) = False Then
            Return -2
        End If

        Dim result As Boolean

        If Einschalten Then
            result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("ZD51"), 5000)
        Else
            result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("ZD50"), 5000)
        End If
        NorbeTia.Basis.Funktionen.TastInk(0.05)

        Dim empfang As String = String.Empty
        If result = True Then result = SchnittstellenManager_empfange_Daten(empfang, nEndzE, _Timeout_ms)

        If Left(empfang, 5) = Chr(6) & "006" & Chr(3) Then
            Return 0
        Else
            Return -1
        End If
    End Function

    Public Overrides ReadOnly Property Trackingmodus_S() As Double
        Get
            Return _Trackingmodus_S
        End Get
    End Property
    Public Overrides ReadOnly Property Trackingmodus_R() As Double
        Get
            Return _Trackingmodus_R
        End Get
    End Property
    Public Overrides ReadOnly Property Trackingmodus_Z() As Double
        Get
            Return _Trackingmodus_Z
        End Get
    End Property

    ''' <summary>
    ''' Clears the last values, locks onto the prism if not already locked (returning False if that
    ''' fails), starts the background thread, then waits up to 5 s for a non-zero distance while
    ''' keeping the UI responsive. A False result still leaves the flag set and the thread running,
    ''' so Trackingmodus_ausschalten is still needed. A call while tracking is active returns True
    ''' at once.
    ''' </summary>
    Public Overrides Function Trackingmodus_einschalten() As Boolean
        If Not _Trackingmodus_aktiv Then
            _Trackingmodus_S = 0
            _Trackingmodus_R = 0
            _Trackingmodus_Z = 0

            If Not Lockstatus() Then
                NorbeTia.Basis.Funktionen.WarteDialogAnzeigen(Parameter.ParentForm, 1, "Trackingmodus", "Prisma suchen / einloggen...", True, False)
                If Not auf_Prisma_einloggen() = 0 Then
                    NorbeTia.Basis.Funktionen.WarteDialogSchließen()
                    Return False
                Else
                    NorbeTia.Basis.Funktionen.WarteDialogSchließen()
                End If
            End If

            _Trackingmodus_aktiv = True
            Dim thdTrackingmodus As New System.Threading.Thread(AddressOf Trackingmodus)
            ' As a background thread it does not keep the process alive when the application
            ' exits.
            thdTrackingmodus.IsBackground = True
            thdTrackingmodus.Start()
            _thdTrackingmodus = thdTrackingmodus

            Dim watchTimeoutMessung As New Stopwatch : watchTimeoutMessung.Start()
            Do Until _Trackingmodus_S <> 0
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                If watchTimeoutMessung.ElapsedMilliseconds > 5000 Then Exit Do
            Loop
            watchTimeoutMessung.Stop()

            Return Not _Trackingmodus_S = 0

        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns True in both cases; a call while tracking is inactive does nothing.
    ''' </summary>
    Public Overrides Function Trackingmodus_ausschalten() As Boolean
        If _Trackingmodus_aktiv Then
            _Trackingmodus_aktiv = False
            ' Waits up to 7 s for the tracking thread to send its stop frame and end before the
            ' values are zeroed. Messages keep running meanwhile: on Bluetooth and radio the
            ' thread's sends and reads show status texts through the UI thread.
            Dim watchEnde As Stopwatch = Stopwatch.StartNew()
            Do Until _thdTrackingmodus Is Nothing OrElse _thdTrackingmodus.Join(50) OrElse watchEnde.ElapsedMilliseconds > 7000
                Application.DoEvents()
            Loop

            ' Zeroed after the wait, so a reading the thread stored just before it ended does not
            ' remain.
            _Trackingmodus_S = 0
            _Trackingmodus_R = 0
            _Trackingmodus_Z = 0

            Return True
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Sends C66 and needs an ACK "006" within 500 ms. While the active flag is set, each pass
    ''' reads one reply with a 500 ms limit, answers with ACK, "006" and the terminator, and stores
    ''' a reply that has the same layout as the IR/RL measurement. Exceptions in a pass are
    ''' swallowed so that tracking continues. Whether or not the start was acknowledged, the raw
    ''' "N078" frame is sent when the thread ends.
    ''' </summary>
    Private Sub Trackingmodus()
        Dim result As Boolean
        Dim empfang As String = String.Empty

        result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("C66"), 5000)
        If result = True Then result = SchnittstellenManager_empfange_Daten(empfang, nEndzE, 500)

        If result AndAlso InStr(empfang, Chr(6) & "006") > 0 Then
            While _Trackingmodus_aktiv

                Dim empfang_final As String = String.Empty
                Try
                    result = SchnittstellenManager_empfange_Daten(empfang_final, nEndzE, 500)
                    result = SchnittstellenManager_sende_Daten(Chr(6) & "006" & hEndzS, 500)

                    If Left(empfang_final, 1) = "Q" AndAlso Mid(empfang_final, 12, 1) = "m" And Mid(empfang_final, 30, 1) = "g" Then
                        Dim Strecke As Double = Val(Mid(empfang_final, 2, 10)) / 10000
                        Dim Richtung As Double
                        Dim Zenit As Double = Val(Mid(empfang_final, 13, 8)) / 100000
                        Richtung = Val(Mid(empfang_final, 21, 9)) / 100000

                        ' Checked again because the loop can still be inside a 500 ms read when
                        ' Trackingmodus_ausschalten clears the flag; a reading that comes in
                        ' after switching off is not stored.
                        If _Trackingmodus_aktiv Then
                            _Trackingmodus_S = Strecke
                            _Trackingmodus_R = Richtung
                            _Trackingmodus_Z = Zenit
                        End If

                    End If
                Catch ex As Exception
                    If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                End Try

            End While
        Else
            _Trackingmodus_aktiv = False
        End If

        SchnittstellenManager_sende_Daten("N078" & hEndzS, _Timeout_ms)
    End Sub


    ''' <summary>
    ''' Always reports False; no query is sent.
    ''' </summary>
    Public Overrides Function Tracklight_Status() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same reply rule and return codes as Tracklight_An_Aus, with ZH01 and ZH00 as the frames.
    ''' </summary>
    Public Overrides Function Laserpointer_An_Aus(Einschalten As Boolean) As Integer
        If SchnittstellenManager_Öffnen(True) = False Then
            Return -2
        End If

        Dim result As Boolean

        If Einschalten Then
            result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("ZH01"), 5000)
        Else
            result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("ZH00"), 5000)
        End If
        NorbeTia.Basis.Funktionen.TastInk(0.05)

        Dim empfang As String = String.Empty
        If result = True Then result = SchnittstellenManager_empfange_Daten(empfang, nEndzE, _Timeout_ms)

        If Left(empfang, 5) = Chr(6) & "006" & Chr(3) Then
            Return 0
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Always reports False; no query is sent.
    ''' </summary>
    Public Overrides Function Laserpointer_Status() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reads the prism constant. Add is cleared first, so it stays empty when the port or the read
    ''' fails; on a "Q" reply it receives characters 2–4 unparsed.
    ''' </summary>
    Public Overrides Function Add_Lesen(ByRef Add As String) As Boolean
        Add = String.Empty
        If SchnittstellenManager_Öffnen(True) = False Then
            Return False
        End If

        Dim result As Boolean
        Dim empfang As String = String.Empty
        Dim empfang_final As String = String.Empty

        result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("ZP2"), 5000)
        NorbeTia.Basis.Funktionen.TastInk(0.05)
        If result = True Then result = SchnittstellenManager_empfange_Daten(empfang, nEndzE, _Timeout_ms)
        NorbeTia.Basis.Funktionen.TastInk(0.05)
        If result = True Then result = SchnittstellenManager_empfange_Daten(empfang_final, nEndzE, _Timeout_ms)

        If Left(empfang_final, 1) = "Q" Then
            Add = Mid(empfang_final, 2, 3)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Val reads the leading number and CInt rounds it; the magnitude becomes exactly two digits,
    ''' with one digit zero-padded and longer values keeping their last two digits, and then a sign
    ''' is added. Examples: "-30" gives "ZP1-30", "5" gives "ZP1+05" and "125" gives "ZP1+25".
    ''' Returns True only when the reply starts with ACK, "006", ETX.
    ''' </summary>
    Public Overrides Function Add_Schreiben(Add As String) As Boolean
        Dim result As Boolean
        If SchnittstellenManager_Öffnen(True) = False Then
            Return False
        End If

        Dim add_i As Integer = CInt(Val(Add))
        Dim addstring As String = LTrim(Str(Math.Abs(add_i)))
        If addstring.Length > 2 Then
            addstring = Right(addstring, 2)
        ElseIf addstring.Length < 2 Then
            addstring = "0" & addstring
        End If

        If add_i < 0 Then
            addstring = "ZP1-" & addstring
        Else
            addstring = "ZP1+" & addstring
        End If

        Dim empfang As String = String.Empty
        result = SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl(addstring), 5000)
        NorbeTia.Basis.Funktionen.TastInk(0.05)
        If result Then result = SchnittstellenManager_empfange_Daten(empfang, nEndzE, _Timeout_ms)

        If Left(empfang, 5) = Chr(6) & "006" & Chr(3) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Any mode other than Abbrechen sends T31 and then returns the code from auf_Prisma_einloggen;
    ''' Abbrechen only sets the abort flag and returns 0. -1 means the interface or the send failed.
    ''' </summary>
    Public Overrides Function Prismensuche(Modus As Tachymeter_Basis.ePrismensucheModus) As Integer
        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return -1

        If Not Modus = ePrismensucheModus.Abbrechen Then
            If SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("T31"), 5000) Then
                Return auf_Prisma_einloggen()
            Else
                Return -1
            End If
        Else
            _Prismensuche_abbrechen = True
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Sends T20* whatever Lage_1_2 says and reads no reply; True means only that the interface was
    ''' open.
    ''' </summary>
    Public Overrides Function Lage_wechseln(Lage_1_2 As Boolean) As Boolean
        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return False

        SchnittstellenManager_sende_Daten(TOPCON.Generiere_Befehl("T20*"), 5000)

        Return True
    End Function

#End Region

End Class
