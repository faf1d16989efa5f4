' Drives a Geodimeter instrument over the serial link of Tachymeter_Basis, with commands and
' replies as CRLF-terminated text. Anfahren writes a direction and a distance into two numbered
' registers and then sends WS=PH05, each step only after the previous send succeeded. Messen first
' starts a distance measurement in the IR modes, then polls RGD and splits the reply into
' direction, zenith and distance, polling again while the distance is still 0.
Imports System.IO
Imports NorbeTia.Basis

Public Class Geodimeter
    Inherits Tachymeter_Basis

    'Schnittstelleneigenschaften sind in XML-File definiert!!
    Private _Timeout_ms As Integer = 25000

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Geodimeter
        Baudrate = 9600
    End Sub

    Public Overrides ReadOnly Property unterstützt_Anfahren As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)

        If SchnittstellenManager_Öffnen(True) = False Then Exit Sub

        Statusmeldung(eStatusmeldung.Punkt_anfahren)

        TastInk(0.1)  'Screensaver deaktivieren
        ' Str puts a leading space before non-negative numbers and always writes a period as the
        ' decimal separator; LTrim strips the space so the value directly follows the equals sign.
        Dim bReturn As Boolean = SchnittstellenManager_sende_Daten("WG,27=" & LTrim(Str(fnr(dRichtung))) & vbCrLf, 5000)
        If bReturn = True Then
            TastInk(0.1)  'Screensaver deaktivieren
            bReturn = SchnittstellenManager_sende_Daten("WG,28=" & LTrim(Str(fns(dStrecke))) & vbCrLf, 5000)
        End If
        If bReturn = True Then
            TastInk(0.1)  'Screensaver deaktivieren
            bReturn = SchnittstellenManager_sende_Daten("WS=PH05" & vbCrLf, 5000)
        End If

    End Sub

    ''' <summary>
    ''' Returns True with direction, zenith and, in IR modes only, distance from one RGD reply; on a
    ''' failed exchange, or an IR distance still 0 after _Timeout_ms, all three outputs are zeroed
    ''' and it returns False.
    ''' </summary>
    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean

        Dim bReturn As Boolean
        Dim dWartezeit_Sek As Double
        Dim sEmpfang_lang As String = ""

        Dim bTimeout_aufgetreten As Boolean = False
        Dim bDistanz_verfügbar As Boolean = False

        If SchnittstellenManager_Öffnen(True) = False Then Return False

        TastInk(0.2)  'Screensaver deaktivieren
        Statusmeldung(eStatusmeldung.Messung_erfolgt)

        Dim bMessung_mit_Streckenmessung As Boolean = False
        Select Case Messmodus
            Case Parameter.Messmodus.IR_Standard, Parameter.Messmodus.IR_Präzise, Parameter.Messmodus.IR_Standard_I
                bMessung_mit_Streckenmessung = True
                Dim iZähler As Integer = 0
                ' Polls RGD at most twice, stopping early once the first character of the reply is
                ' not 0.
                Do
                    bReturn = SchnittstellenManager_sende_Daten("RGD" & vbCrLf, 5000)
                    If bReturn = True Then
                        bReturn = SchnittstellenManager_empfange_Daten(sEmpfang_lang, 62, _Timeout_ms)
                    End If
                    TastInk(0.1)
                    iZähler += 1
                    If iZähler = 2 Then Exit Do
                Loop Until Left(sEmpfang_lang, 1) <> "0"
                bReturn = SchnittstellenManager_sende_Daten("TG" & vbCrLf, 5000)
                sEmpfang_lang = Space(80)
                If bReturn = True Then
                    bReturn = SchnittstellenManager_empfange_Daten(sEmpfang_lang, 62, _Timeout_ms)
                End If
                Dim dTimeout_Sek As Double = 4
                dWartezeit_Sek = 1
                TastInk(dTimeout_Sek)
        End Select

        ' Repeats RGD until parsing of one reply ends or an exchange fails. In the IR modes, a
        ' reply whose distance is 0 is polled again until _Timeout_ms has passed.
        Dim swAbfrage As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Do
            bReturn = SchnittstellenManager_sende_Daten("RGD" & vbCrLf, 5000)
            sEmpfang_lang = Space(80)
            If bReturn = True Then
                bReturn = SchnittstellenManager_empfange_Daten(sEmpfang_lang, 62, _Timeout_ms)
            End If
            If bReturn = True Then
                ' Splits the reply at each CRLF: segment 1 is only compared with 0, segment 2 is
                ' the direction, 3 the zenith and 4 the distance. Example: segments 0, 123.4567,
                ' 98.7654 and 25.123, each ending in CRLF, give direction 123.4567, zenith 98.7654
                ' and, in IR modes, distance 25.123.
                Dim iSTR As Integer = 0
                Dim iStartposition As Integer = 1
                dStrecke = 0#
                dRichtung = 0#
                dZenit = 0#
                Do
                    Dim iEndezeichen As Integer = InStr(iStartposition, sEmpfang_lang, vbCrLf)
                    If iEndezeichen > 0 Then
                        iSTR += 1
                        Dim sTemp As String = Mid(sEmpfang_lang, iStartposition, iEndezeichen - iStartposition)
                        iStartposition = iEndezeichen + 2
                        If iSTR = 1 Then
                            If sTemp <> "0" Then
                                If bMessung_mit_Streckenmessung = True Then
                                    TastInk(dWartezeit_Sek)
                                    bTimeout_aufgetreten = False
                                End If
                            End If
                        ElseIf iSTR = 2 Then
                            dRichtung = Val(sTemp)
                        ElseIf iSTR = 3 Then
                            dZenit = Val(sTemp)
                        ElseIf iSTR = 4 Then
                            If bMessung_mit_Streckenmessung = True Then
                                dStrecke = Val(sTemp)
                            End If
                        End If
                    Else
                        bTimeout_aufgetreten = True
                    End If
                Loop Until bTimeout_aufgetreten = True
            Else
                ' A failed send or receive sets bDistanz_verfügbar, which ends polling and makes
                ' Messen return False.
                bDistanz_verfügbar = True
            End If
            ' In IR modes a distance of 0 clears the end flag, so RGD is polled again until the
            ' stopwatch passes _Timeout_ms (25000 ms); outside IR modes the distance is forced to
            ' 0.
            If (bMessung_mit_Streckenmessung = True) AndAlso (bTimeout_aufgetreten = True) Then
                If dStrecke = 0.0# Then bTimeout_aufgetreten = False
                If (dStrecke = 0.0#) AndAlso (swAbfrage.ElapsedMilliseconds > _Timeout_ms) Then bDistanz_verfügbar = True
            Else
                dStrecke = 0#
            End If
        Loop Until (bTimeout_aufgetreten = True) OrElse (bDistanz_verfügbar = True)
        If bDistanz_verfügbar = True Then
            dStrecke = 0#
            dRichtung = 0#
            dZenit = 0#
            Return False
        End If

        Return True

    End Function

End Class
