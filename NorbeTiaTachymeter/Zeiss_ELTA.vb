' Reads one measurement from a Zeiss ELTA instrument at 1200 baud, 7 data bits, odd parity and two
' stop bits. Messen can first send a mode command: "SM0/ M02;" for angle-only, otherwise "SM0/
' M01;". It then sends "S14", receives two replies, sends "B", receives the data record and sends
' "Q". Each serial step runs only while bOK is still True, so the first failure skips the rest,
' but the TastInk calls run unconditionally. Only the last received text is parsed, by fixed
' columns.
Imports NorbeTia.Basis
Imports System.IO.Ports
Public Class Zeiss_ELTA
    Inherits Tachymeter_Basis

    ''' <summary>
    ''' Each receive may wait up to 25 seconds.
    ''' </summary>
    Private _Timeout_ms As Integer = 25000

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Zeiss_ELTA

        MyBase.Baudrate = 1200
        MyBase.Parität = Parity.Odd
        MyBase.Datenbits = 7
        MyBase.Stopbits = StopBits.Two
    End Sub

    Public Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)
        Exit Sub
    End Sub

    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean
        Dim bOK As Boolean = True

        If Not SchnittstellenManager_Öffnen(True) Then
            Return False
        End If

        '---Status und Statusmeldung---
        Tachymeter_Basis.Statusmeldung(eStatusmeldung.Messung_erfolgt)

        Dim strempf As String
        Dim strRück As String = ""

        ' A mode value of 0 or below skips mode selection and goes straight to the common "S14"
        ' sequence.
        If Messmodus > 0 Then
            If Messmodus = Parameter.Messmodus.Winkel_W Then
                strempf = "SM0/ M02;"
            Else
                strempf = "SM0/ M01;"
            End If
            bOK = SchnittstellenManager_sende_Daten(strempf & Chr(13) & Chr(10), 5000)
            ' strRück is overwritten by every receive; only the one after "B" is parsed below.
            If bOK Then bOK = SchnittstellenManager_empfange_Daten(strRück, 10, _Timeout_ms)
            NorbeTia.Basis.Funktionen.TastInk(0.4)
            If bOK Then bOK = SchnittstellenManager_sende_Daten("S14" & Chr(13) & Chr(10), 5000)
            If bOK Then bOK = SchnittstellenManager_empfange_Daten(strRück, 10, _Timeout_ms)
            NorbeTia.Basis.Funktionen.TastInk(0.3)
        End If

        'Fehlersituation nur bei Digitalneigung, aber nicht bei Horzontalkreis, die Reading_Mode-Umstellung wird ohnedies akzeptiert
        'wenn das Tachy nicht geneigt ist!
        If bOK Then bOK = SchnittstellenManager_sende_Daten("S14" & Chr(13) & Chr(10), 5000)
        NorbeTia.Basis.Funktionen.TastInk(0.15)
        If bOK Then bOK = SchnittstellenManager_empfange_Daten(strRück, 10, _Timeout_ms)
        NorbeTia.Basis.Funktionen.TastInk(0.15)
        If bOK Then bOK = SchnittstellenManager_empfange_Daten(strRück, 10, _Timeout_ms)
        NorbeTia.Basis.Funktionen.TastInk(0.15)
        If bOK Then bOK = SchnittstellenManager_sende_Daten("B" & Chr(13) & Chr(10), 5000)
        NorbeTia.Basis.Funktionen.TastInk(0.15)
        If bOK Then bOK = SchnittstellenManager_empfange_Daten(strRück, 10, _Timeout_ms)
        NorbeTia.Basis.Funktionen.TastInk(0.15)
        If bOK Then bOK = SchnittstellenManager_sende_Daten("Q" & Chr(13) & Chr(10), 5000)
        NorbeTia.Basis.Funktionen.TastInk(0.3)

        If bOK Then
            Dim iTachy As Integer
            ' "Hz1" at characters 5–7 marks an angle-only record. There the direction sits at
            ' 13–22 and the zenith at 24–33, and the distance is set to 0. Otherwise the distance,
            ' direction and zenith are at 17, 28 and 39, each ten characters long.
            If Mid(strRück, 5, 3) = "Hz1" Then
                iTachy = 3
            Else
                iTachy = 0
            End If

            If iTachy = 0 Then
                ' Val reads leading numeric text with a point as the decimal sign, regardless of
                ' culture, and gives 0 for text that does not start with a number.
                dStrecke = Val(Mid(strRück, 17, 10))
                dRichtung = Val(Mid(strRück, 28, 10))
                dZenit = Val(Mid(strRück, 39, 10))
            Else
                dStrecke = 0
                dRichtung = Val(Mid(strRück, 13, 10))
                dZenit = Val(Mid(strRück, 24, 10))
            End If
            ' True whenever all serial steps succeeded; the parsed values are not checked here.
            Return True
        Else
            Return False
        End If
    End Function

End Class
