' Drives a Zeiss RecELTA instrument at 9600 baud, leaving the other port settings to the base
' class. It reports that it can turn to a point: Anfahren sends a horizontal direction in gon and,
' once a reply arrives, sends "FAC". Messen sends "FW1" for angle-only or "FMS" otherwise. It
' skips received lines until one starts with "A", then sends "B", reads the data record, and after
' a successful "Z" parses that record by fixed columns.
Imports NorbeTia.Basis
Imports System.IO.Ports
Public Class Zeiss_RecELTA
    Inherits Tachymeter_Basis

    Private _Timeout_ms As Integer = 25000

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Zeiss_RecELTA
        MyBase.Baudrate = 9600
    End Sub

    Public Overrides ReadOnly Property unterstützt_Anfahren As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)
        If Not SchnittstellenManager_Öffnen(True) Then Exit Sub
        Dim strempf As String = ""

        '---Status und Statusmeldung---
        Tachymeter_Basis.Statusmeldung(eStatusmeldung.Punkt_anfahren)

        ' Only dRichtung is sent; zenith and distance are not used. Str writes a point decimal and
        ' a leading space for non-negative values, which LTrim removes, e.g. 123.45 becomes
        ' "123.45".
        If SchnittstellenManager_sende_Daten("!Khz   |                      " & LTrim(Str(Funktionen.fnr(dRichtung))) & " gon " & Chr(13) & Chr(10), 5000) Then
            If SchnittstellenManager_empfange_Daten(strempf, 10, _Timeout_ms) Then
                ' "FAC" is sent only after a reply to the direction command, and its own result is
                ' ignored.
                SchnittstellenManager_sende_Daten("FAC" & Chr(13) & Chr(10), 5000)
            End If
        End If

    End Sub

    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean

        If Not SchnittstellenManager_Öffnen(True) Then
            Return False
        End If

        '---Status und Statusmeldung---
        Tachymeter_Basis.Statusmeldung(eStatusmeldung.Messung_erfolgt)

        Dim strbefehl As String = ""
        Dim strempf As String = ""
        ' Start column of the distance field; 0 means the angle-only command gives no distance.
        Dim naStrecke As Integer
        If Messmodus = Parameter.Messmodus.Winkel_W Then
            strbefehl = "FW1"
            naStrecke = 0
        Else
            strbefehl = "FMS"
            naStrecke = 39
        End If
        SchnittstellenManager_sende_Daten(strbefehl & Chr(13) & Chr(10), 5000)

        ' There is no limit on how many lines are discarded; only a failed receive, after up to 25
        ' seconds, ends the wait with False.
        Do
            If Not SchnittstellenManager_empfange_Daten(strempf, 10, _Timeout_ms) Then Return False
        Loop Until Left(strempf, 1) = "A"

        SchnittstellenManager_sende_Daten("B" & Chr(13) & Chr(10), 5000)
        SchnittstellenManager_empfange_Daten(strempf, 10, _Timeout_ms)

        If SchnittstellenManager_sende_Daten("Z" & Chr(13) & Chr(10), 5000) Then
            If naStrecke > 0 Then
                ' Distance occupies characters 39–50, direction 54–66 and zenith 70–78 of the
                ' record read after "B".
                dStrecke = Val(Mid(strempf, naStrecke, 12))
            Else
                dStrecke = 0
            End If
            dRichtung = Val(Mid(strempf, 54, 13))
            dZenit = Val(Mid(strempf, 70, 9))
            'Abfangen einer Fehlmessung
            If dStrecke = 0 AndAlso dRichtung = 0 AndAlso dZenit = 0 Then
                ' All three values being 0, which also happens when Val finds no numbers at those
                ' columns, counts as a failed measurement.
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

End Class
