' Drives Topcon GPT-9000 instruments over the serial interface. Anfahren builds a "TFA" turn
' command from zenith and direction plus an XOR check code. Messen runs as a loop. A mode case
' sends a Z command and rewrites Messmodus, so a later pass reaches aktueller_Modus, which
' triggers with "C067", reads two replies, acknowledges with Chr(6)"006" and parses the values. An
' unknown mode or a failed send leaves the loop with False.
Imports NorbeTia.Basis

''' <summary>
''' Tachymeter Topcon GPT9001A / GPT9003A / GPT9005A
''' </summary>
Public Class TOPCON_GPT9000
    Inherits Tachymeter_Basis

    ''' <summary>
    ''' Each reply is awaited up to 25000 ms.
    ''' </summary>
    Private _Timeout_ms As Integer = 25000

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.TOPCON_GPT9000
        Baudrate = 9600 ' Vorgabewert
    End Sub

    Overrides ReadOnly Property unterstützt_Anfahren() As Boolean
        Get

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Sends the turn command and reads one reply; the outcome is not reported to the caller.
    ''' </summary>
    Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)
        If Not SchnittstellenManager_Öffnen(True) Then
            Return
        End If

        Dim bit_result As Boolean
        Dim antwort As String = ""

        Statusmeldung(eStatusmeldung.Punkt_anfahren)

        'Ggf. Gnnadigkeitserfrist
        If dZenit < 50 OrElse dZenit > 150 Then
            ' A zenith outside 50..150 is replaced with 100 before the command is built.
            dZenit = 100
        End If

        Dim befehl As String

        ' Each angle is turned into Int(angle*10000)+100000000 and its last 7 characters are kept.
        ' For example, zenith 98.7654 gives 100987654 and then "0987654", and direction 123.4567
        ' gives "1234567". The command becomes "TFA+0987654+1234567g".
        befehl = "TFA+" & Microsoft.VisualBasic.Right(Str(100000000 + Int(dZenit * 10000)), 7) & "+" & Microsoft.VisualBasic.Right(Str(100000000 + Int(dRichtung * 10000)), 7) & "g"
        Dim de As Integer = 0
        ' Block check code: the XOR of the character codes of the whole command text.
        For n = 1 To befehl.Length : de = Asc(Mid(befehl, n, 1)) Xor de : Next
        ' Character codes below 128 keep de below 128, so adding 10000 and keeping 3 characters
        ' zero-pads it; 65 becomes "065".
        befehl = befehl & Microsoft.VisualBasic.Right(Str(10000 + de), 3)
        ' The frame ends with ETX, Chr(3), then CR LF; the reply is read but not checked.
        bit_result = SchnittstellenManager_sende_Daten(befehl & Chr(3) & vbCr & vbLf, 5000)

        If bit_result Then
            bit_result = SchnittstellenManager_empfange_Daten(antwort, 10, _Timeout_ms)
        End If

    End Sub

    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean
        ' Declared outside the loop, so a failure on a mode-switch pass carries into the next
        ' pass.
        Dim bit_result As Boolean = True

        If Not SchnittstellenManager_Öffnen(True) Then
            Return False
        End If

        Do
            Dim befehl As String = ""
            Dim zaehler As Integer = 0
            Dim antwort As String = ""

            Statusmeldung(eStatusmeldung.Messung_erfolgt)

            Select Case Messmodus
                ' A failed receive on the previous mode pass skips every step here and still
                ' returns False with all values 0.
                Case Parameter.Messmodus.aktueller_Modus

                    If zaehler = 1 Then
                        bit_result = SchnittstellenManager_sende_Daten("AIM069" & Chr(3) & vbCr & vbLf, 5000)

                        If bit_result Then
                            bit_result = SchnittstellenManager_empfange_Daten(befehl, 10, _Timeout_ms)
                        End If
                    End If

                    If bit_result Then
                        bit_result = SchnittstellenManager_sende_Daten("C067" & Chr(3) & vbCr & vbLf, 5000)
                    End If

                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(befehl, 10, _Timeout_ms)
                    End If

                    ' The first reply after "C067" goes into befehl; the second carries the
                    ' measurement.
                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(antwort, 10, _Timeout_ms)
                    End If

                    If bit_result Then
                        bit_result = SchnittstellenManager_sende_Daten(Chr(6) & "006" & Chr(3) & vbCr & vbLf, 5000)
                    End If

                    ' With "?" first, distance is taken from characters 2-10 divided by 1000,
                    ' zenith from 12-18 and direction from 20-26 divided by 10000. With "<", only
                    ' the angles are set: zenith from 2-8 and direction from 10-16. Any other
                    ' prefix leaves all three values at 0.
                    dStrecke = 0
                    dRichtung = 0
                    dZenit = 0
                    If Left(antwort, 1) = "?" Then
                        dStrecke = Val(Mid(antwort, 2, 9)) / 1000
                        dRichtung = Val(Mid(antwort, 20, 7)) / 10000
                        dZenit = Val(Mid(antwort, 12, 7)) / 10000
                    ElseIf Left(antwort, 1) = "<" Then
                        dRichtung = Val(Mid(antwort, 10, 7)) / 10000
                        dZenit = Val(Mid(antwort, 2, 7)) / 10000
                    End If

                    Return bit_result

                ' Each mode case sends its Z command and stops the loop on a failed send. It
                ' pauses and reads one reply, then continues with the measurement on the next
                ' pass.
                Case Parameter.Messmodus.IR_Standard_F

                    bit_result = SchnittstellenManager_sende_Daten("Z34093" & Chr(3) & vbCr & vbLf, 5000)

                    If Not bit_result Then
                        Exit Do
                    End If

                    TastInk(0.1)

                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(befehl, 10, _Timeout_ms)
                    End If

                    Messmodus = Parameter.Messmodus.aktueller_Modus
                    zaehler = 0

                Case Parameter.Messmodus.IR_Fast_G

                    bit_result = SchnittstellenManager_sende_Daten("Z32091" & Chr(3) & vbCr & vbLf, 5000)


                    If Not bit_result Then
                        Exit Do
                    End If

                    TastInk(0.1)

                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(befehl, 10, _Timeout_ms)
                    End If

                    Messmodus = Parameter.Messmodus.aktueller_Modus
                    zaehler = 0

                Case Parameter.Messmodus.Winkel_W

                    bit_result = SchnittstellenManager_sende_Daten("Z10091" & Chr(3) & vbCr & vbLf, 5000)

                    If Not bit_result Then
                        Exit Do
                    End If

                    TastInk(0.1)

                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(befehl, 10, _Timeout_ms)
                    End If

                    Messmodus = Parameter.Messmodus.aktueller_Modus
                    zaehler = 0

                ' Continues as IR_Standard_F, so this mode takes three passes: "ZB0040", "Z34093",
                ' then "C067".
                Case Parameter.Messmodus.IR_Standard_I

                    bit_result = SchnittstellenManager_sende_Daten("ZB0040" & Chr(3) & vbCr & vbLf, 5000)

                    If Not bit_result Then
                        Exit Do
                    End If

                    TastInk(0.1)

                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(befehl, 10, _Timeout_ms)
                    End If

                    Messmodus = Parameter.Messmodus.IR_Standard_F
                    zaehler = 1

                ' Also continues as IR_Standard_F: "ZB1041", then "Z34093", then the measurement.
                Case Parameter.Messmodus.RL_Standard_R

                    bit_result = SchnittstellenManager_sende_Daten("ZB1041" & Chr(3) & vbCr & vbLf, 5000)

                    If Not bit_result Then
                        Exit Do
                    End If

                    TastInk(0.1)

                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(befehl, 10, _Timeout_ms)
                    End If

                    Messmodus = Parameter.Messmodus.IR_Standard_F
                    zaehler = 0

                Case Else

                    ' An unknown mode leaves the loop and returns False below without changing the
                    ' output values.
                    Exit Do

            End Select

        Loop

        Return False
    End Function

End Class
