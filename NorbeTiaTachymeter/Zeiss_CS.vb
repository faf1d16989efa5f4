' Reads one measurement from a Zeiss CS-series instrument over a serial link set to 9600 baud, 8
' data bits, no parity and one stop bit. Messen opens the interface through the base class and
' asks the user to trigger the measurement. It then receives a line, sends "B", receives the data
' record and sends "Z". Distance, horizontal direction and zenith are cut from fixed columns of
' that record. Anfahren does nothing.
Imports NorbeTia.Basis
Imports NorbeTia.Schnittstellen
Imports Brimeto.Brasatec.DriverManagement.Windows
Imports System.IO.Ports
Imports System.Globalization
Imports System.Windows.Forms
Public Class Zeiss_CS
    Inherits Tachymeter_Basis

    ''' <summary>
    ''' Passed to both receive calls in Messen, so each wait lasts up to 10 seconds.
    ''' </summary>
    Private _Timeout_ms As Integer = 10000

    ''' <summary>
    ''' Sets the port settings on the base class before any call to SchnittstellenManager_Öffnen
    ''' uses them.
    ''' </summary>
    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Zeiss_CS_Serie
        MyBase.Baudrate = 9600
        MyBase.Parität = Parity.None
        MyBase.Datenbits = 8
        MyBase.Stopbits = StopBits.One
    End Sub

    ''' <summary>
    ''' Returns at once, so a call has no effect on the instrument.
    ''' </summary>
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

        Dim strempf As String = String.Empty
        Dim strRück As String = String.Empty

        ' The hint stays open while the serial exchange runs and is closed after the Try block,
        ' whether or not an exception occurred.
        Funktionen.Hinweis_mit_Timeout_anzeigen("Bitte Messung auslösen!", 0, Funktionen.eHinweisMitTimeout_Icon.Info, False, True)

        Try
            ' Each later call stands left of AndAlso, so all four steps still run after an earlier
            ' failure; bOK ends True only if every step succeeded.
            bOK = SchnittstellenManager_empfange_Daten(strRück, 10, _Timeout_ms)
            bOK = SchnittstellenManager_sende_Daten("B" & Chr(13) & Chr(10), 5000) AndAlso bOK
            bOK = SchnittstellenManager_empfange_Daten(strempf, 10, _Timeout_ms) AndAlso bOK
            bOK = SchnittstellenManager_sende_Daten("Z" & Chr(13) & Chr(10), 5000) AndAlso bOK
        Catch ex As Exception
            ' Any exception from the serial calls makes the measurement fail after the error
            ' dialog; the hint is still closed below.
            bOK = False
            Funktionen.Fehlerdialog(ex, "Fehler bei der Messung!")
        End Try

        Funktionen.Hinweis_mit_Timeout_schließen()

        If bOK Then
            Dim enInh As Integer = 0  'Enthaltene Inhalte 2=Richtung, 1=Strecke, 4=Zenit

            ' Mid is 1-based: a "D" at character 37 marks a distance, whose value fills characters
            ' 39 to 50.
            If Mid(strempf, 37, 1) = "D" Then 'we have a distance measurement
                ' Convert.ToDecimal is given the invariant culture, so the point is read as the
                ' decimal sign, e.g. "123.4560".
                dStrecke = Convert.ToDecimal(Mid(strempf, 39, 12), CultureInfo.InvariantCulture)
                enInh += 1
            Else
                dStrecke = 0 'Winkelmessung ohne Strecke
            End If

            ' "Hz" in characters 52–53 marks the direction, with its value in characters 54 to 66;
            ' "V" at 68 marks the zenith, with its value in characters 70 to 78.
            If Mid(strempf, 52, 2) = "Hz" Then 'we have a hz measurement
                dRichtung = Convert.ToDecimal(Mid(strempf, 54, 13), CultureInfo.InvariantCulture)
                enInh += 2
            End If

            If Mid(strempf, 68, 1) = "V" Then 'we have a zenith angle measurement
                dZenit = Convert.ToDecimal(Mid(strempf, 70, 9), CultureInfo.InvariantCulture)
                enInh += 4
            End If

            ' The record is accepted only if it holds both direction and zenith. Hz plus V gives
            ' 2+4=6, and with a distance it gives 7. A record with only D and Hz gives 3, which
            ' shows the raw record and returns False, although dStrecke and dRichtung were already
            ' written.
            If enInh = 6 OrElse enInh = 7 Then
                Return True
            Else
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Datensatz fehlerhaft!" & Environment.NewLine & Environment.NewLine & strempf, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
            End If
        End If

        Return False
    End Function

End Class
