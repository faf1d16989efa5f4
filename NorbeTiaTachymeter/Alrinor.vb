''' <summary>
''' Hilfsfunktionen für das GeoCOM-Protokoll der Alrinor-Instrumente. Eine Antwort lautet
''' %R1P,&lt;COM-Returncode&gt;,&lt;Transaktions-ID&gt;:&lt;Returncode&gt;[,&lt;Wert&gt;...].
''' </summary>
Public NotInheritable Class Alrinor

    ''' <summary>
    ''' Bildet den Returncode einer GeoCOM-Antwort: ein Fehler der Übertragung (COM-Returncode)
    ''' geht vor, sonst der Returncode der Funktion. Eine leere oder nicht lesbare Antwort ergibt -1.
    ''' </summary>
    Public Shared Function RC_bilden(Antwort As String) As Integer

        If String.IsNullOrEmpty(Antwort) Then Return -1

        Dim Beginn As Integer = Antwort.IndexOf("%R1P,", StringComparison.Ordinal)
        If Beginn < 0 Then Return -1
        Dim Doppelpunkt As Integer = Antwort.IndexOf(":"c, Beginn)
        If Doppelpunkt < 0 Then Return -1

        Dim Kopf() As String = Antwort.Substring(Beginn + 5, Doppelpunkt - Beginn - 5).Split(","c)
        Dim COM_RC As Integer
        If Not Integer.TryParse(Kopf(0).Trim, COM_RC) Then Return -1
        If COM_RC <> 0 Then Return COM_RC

        Dim Rest As String = Antwort.Substring(Doppelpunkt + 1)
        Dim Ende As Integer = Rest.IndexOfAny(New Char() {","c, ControlChars.Cr, ControlChars.Lf})
        If Ende >= 0 Then Rest = Rest.Substring(0, Ende)
        Dim RC As Integer
        If Not Integer.TryParse(Rest.Trim, RC) Then Return -1
        Return RC

    End Function

    ''' <summary>
    ''' Klartext zu einem GeoCOM-Returncode; unbekannte Codes ergeben einen leeren Text.
    ''' </summary>
    Public Shared Function Text_zu_Fehlercode(Fehlercode As Integer) As String

        Select Case Fehlercode
            Case -1 : Return "Keine oder ungültige Antwort vom Tachymeter!"
            Case 1 : Return "Unbekannter Fehler!"
            Case 2 : Return "Ungültiger Parameter!"
            Case 3 : Return "Ungültiges Ergebnis!"
            Case 4 : Return "Schwerer Fehler!"
            Case 5 : Return "Funktion nicht vorhanden!"
            Case 6 : Return "Zeitüberschreitung!"
            Case 8 : Return "Abgebrochen!"
            Case 13 : Return "Tachymeter ist beschäftigt!"
            Case 1283, 1284, 1288, 1289 : Return "Messung ohne volle Korrektur / Genauigkeit nicht garantiert!"
            Case 1285 : Return "Nur die Winkelmessung ist gültig!"
            Case 1290 : Return "Keine Winkelmessung möglich!"
            Case 1291 : Return "Falsche PPM-Einstellung!"
            Case 1292 : Return "Keine Streckenmessung (kein Ziel)!"
            Case 1293 : Return "Messsystem ist beschäftigt!"
            Case 1294 : Return "Signalfehler bei der Streckenmessung!"
            Case Else : Return String.Empty
        End Select

    End Function

    ''' <summary>
    ''' Übersetzt die Prismenangabe des Instruments in die Additionskonstante der Prismenliste (Text in
    ''' m mit Punkt): "+017.5 mm" ergibt "0.0175", eine Zahl ohne Einheit gilt schon in m. Eine Angabe
    ''' ohne Konstante (undefiniertes Prisma, z.B. "+000.0 mm" oder "0.0 mm") oder ohne Zahl ergibt
    ''' einen leeren Text; solche Prismen stellt Prismenliste nicht zur Verfügung.
    ''' </summary>
    Public Shared Function Prismenbezeichnung_übersetzen(Prismenbezeichnung As String) As String

        If Prismenbezeichnung Is Nothing Then Return String.Empty
        Dim Text As String = Prismenbezeichnung.Trim
        Dim Faktor As Double = 1
        If Text.ToLower.EndsWith("mm") Then
            Text = Text.Substring(0, Text.Length - 2).Trim
            Faktor = 0.001
        End If
        Dim Konstante As Double
        If Not Double.TryParse(Text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Konstante) Then Return String.Empty
        If Konstante = 0 Then Return String.Empty
        Return (Math.Round(Konstante * Faktor, 6)).ToString(Globalization.CultureInfo.InvariantCulture)

    End Function

End Class
