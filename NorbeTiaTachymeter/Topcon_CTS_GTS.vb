' Serves the Topcon CTS and GTS families, whose subclasses set the type tag and port settings.
' Anfahren sends a three-command sequence around an "LS3" command built from the distance. Messen
' loops like the GPT9000 driver: a mode case sends a Z command and switches to aktueller_Modus,
' and the next pass triggers "C067", acknowledges and parses. CTS frames end with ETX and read
' replies of length 3. The other types use ETX plus CR LF and length 10, and GTS 3B reads extra
' intermediate replies.
Imports NorbeTia.Basis

Public Class Topcon_CTS_GTS

    Inherits Tachymeter_Basis

    ''' <summary>
    ''' Each reply is awaited up to 25000 ms.
    ''' </summary>
    Private _Timeout_ms As Integer = 25000

    ''' <summary>
    ''' Type tag and serial settings come from the subclasses' constructors.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Only dStrecke enters the command; the method returns no result.
    ''' </summary>
    Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)
        'GTS-300,CTS-3XX
        If Not SchnittstellenManager_Öffnen(True) Then
            Return
        End If

        Statusmeldung(eStatusmeldung.Punkt_anfahren)


        Dim antwort As String = ""
        Dim cr As String = Chr(3) & vbCr & vbLf
        Dim zeilenlänge_Antwort As Integer = 10
        Dim de As Integer = 0
        ' The distance is multiplied by 10000 and truncated. For example, 2.5 gives "25000",
        ' length 5, so the digit 9-5=4 precedes it: "LS3+425000mh".
        Dim befehl2 As String = LTrim(Str(Int(dStrecke * 10000)))
        Dim befehl1 As String = "LS3+" & (9 - befehl2.Length).ToString("0") & befehl2 & "mh"

        ' Block check code: the XOR of all character codes of the command.
        For n = 1 To befehl1.Length
            de = Asc(Mid(befehl1, n, 1)) Xor de
        Next

        befehl1 = befehl1 & Format(Str(de), "###") '   BCC

        Dim bit_result As Boolean
        ' Sends "LS3044", then the built command, then "Z41095", each followed by a reply of
        ' length 10. Each step runs only if the previous one succeeded.
        bit_result = SchnittstellenManager_sende_Daten("LS3044" & cr, 5000)

        If bit_result Then
            bit_result = SchnittstellenManager_empfange_Daten(antwort, zeilenlänge_Antwort, _Timeout_ms)
        End If

        If bit_result Then
            bit_result = SchnittstellenManager_sende_Daten(befehl1 & cr, 5000)
        End If

        If bit_result Then
            bit_result = SchnittstellenManager_empfange_Daten(antwort, zeilenlänge_Antwort, _Timeout_ms)
        End If

        If bit_result Then
            bit_result = SchnittstellenManager_sende_Daten("Z41095" & cr, 5000)
        End If

        If bit_result Then
            bit_result = SchnittstellenManager_empfange_Daten(antwort, zeilenlänge_Antwort, _Timeout_ms)
        End If

    End Sub


    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean

        Do
            Dim bit_result As Boolean
            Dim antwort As String = ""
            Dim meldung As String = ""
            Dim cr As String
            Dim zeilenlänge_Antwort As Integer

            ' The interface is opened, and the status reported, again on every pass of the loop.
            If Not SchnittstellenManager_Öffnen(True) Then
                Return False
            End If

            Statusmeldung(eStatusmeldung.Messung_erfolgt)

            ' On CTS, modes 1 and 2 are run as the current mode.
            If _Tachymetertyp = eTachymetertypen.TOPCON_CTS Then
                Select Case Messmodus
                    Case 1, 2
                        Messmodus = Parameter.Messmodus.aktueller_Modus              '' CTS, 2XS: nur Messmodus 1 nutzbar
                End Select

                cr = Chr(3)
                zeilenlänge_Antwort = 3
            Else
                cr = Chr(3) & vbCr & vbLf
                zeilenlänge_Antwort = 10
            End If

            Select Case Messmodus

                Case Parameter.Messmodus.aktueller_Modus

                    ' The first reply goes into antwort; meldung receives the measurement itself.
                    bit_result = SchnittstellenManager_sende_Daten("C067" & cr, 5000)
                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(antwort, zeilenlänge_Antwort, _Timeout_ms)
                    End If

                    'zwischenantwort
                    If bit_result AndAlso _Tachymetertyp = eTachymetertypen.TOPCON_GTS_3B Then
                        bit_result = SchnittstellenManager_empfange_Daten(antwort, zeilenlänge_Antwort, _Timeout_ms)
                    End If

                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(meldung, zeilenlänge_Antwort, _Timeout_ms)
                    End If

                    If bit_result Then
                        bit_result = SchnittstellenManager_sende_Daten(Chr(6) & "006" & cr, 5000)
                    End If
                    If bit_result AndAlso _Tachymetertyp = eTachymetertypen.TOPCON_GTS_3B Then
                        'zwischenantwort
                        bit_result = SchnittstellenManager_empfange_Daten(antwort, zeilenlänge_Antwort, _Timeout_ms)
                    End If

                    dStrecke = 0
                    dRichtung = 0
                    dZenit = 0
                    ' Same field layout as the GPT9000 reply. A failed step returns False
                    ' and leaves all values at 0.
                    If bit_result Then
                        If Left(meldung, 1) = "?" Then
                            dStrecke = Val(Mid(meldung, 2, 9)) / 1000
                            dRichtung = Val(Mid(meldung, 20, 7)) / 10000
                            dZenit = Val(Mid(meldung, 12, 7)) / 10000
                        ElseIf Left(meldung, 1) = "<" Then
                            dRichtung = Val(Mid(meldung, 10, 7)) / 10000
                            dZenit = Val(Mid(meldung, 2, 7)) / 10000
                        End If
                        ' A reply starting with neither "?" nor "<" still returns True, with all
                        ' three values 0.
                        Return True
                    Else
                        Return False
                    End If

                ' Both IR standard modes send the same "Z34093"; a failed send skips the receive
                ' and ends at the check after the Select.
                Case Parameter.Messmodus.IR_Standard_F, Parameter.Messmodus.IR_Standard_I

                    bit_result = SchnittstellenManager_sende_Daten("Z34093" & cr, 5000)

                    TastInk(0.1)

                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(antwort, zeilenlänge_Antwort, _Timeout_ms)
                    End If

                    Messmodus = Parameter.Messmodus.aktueller_Modus

                Case Parameter.Messmodus.IR_Fast_G

                    bit_result = SchnittstellenManager_sende_Daten("Z32091" & cr, 5000)

                    TastInk(0.1)

                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(antwort, zeilenlänge_Antwort, _Timeout_ms)
                    End If

                    Messmodus = Parameter.Messmodus.aktueller_Modus

                Case Parameter.Messmodus.Winkel_W
                    bit_result = SchnittstellenManager_sende_Daten("Z10091" & cr, 5000)

                    TastInk(0.1)

                    If bit_result Then
                        bit_result = SchnittstellenManager_empfange_Daten(antwort, zeilenlänge_Antwort, _Timeout_ms)
                    End If

                    Messmodus = Parameter.Messmodus.aktueller_Modus

                Case Else
                    'Messung kann nicht stattfinden
                    Return False

            End Select

            ' Stops after a failed mode switch; otherwise the next pass measures in the current
            ' mode.
            If Not bit_result Then
                Return False
            End If
        Loop
    End Function

End Class
