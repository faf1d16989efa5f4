Option Strict On
Option Explicit On

Partial Public NotInheritable Class Datenaustausch

    Public Shared Überschreibmodus As Überschreibmodus_Typ = Überschreibmodus_Typ.alt_beibehalten

    ''' <summary>
    ''' Ermittelt die größte Anzahl von Vorkommastellen der Y-Koordinaten in den Importdaten.
    ''' </summary>
    ''' <param name="Importdaten">Liste der Importdaten</param>
    ''' <param name="Längste_Y_Koordinate">Rückgabe der Y-Koordinate mit den meisten Vorkommastellen</param>
    ''' <returns>größte Anzahl von Vorkommastellen</returns>
    Public Shared Function Ermittle_größte_Anzahl_Y_Vorkommastellen_in_Importdaten(Importdaten As List(Of Import_Daten), Optional ByRef Längste_Y_Koordinate As Double = 0) As Integer

        Dim Max_Anzahl As Integer

        For Index As Integer = 0 To Importdaten.Count - 1
            ' The sign counts toward the length, and rounding can add a digit: 999999.6 becomes
            ' "1000000", which is 7.
            Dim Anzahl As Integer = NorbeTia.Basis.Funktionen.Runden(Importdaten(Index).Y, 0).ToString.Length
            ' Strict comparison keeps the first Y with the largest count. An empty list returns 0.
            If Anzahl > Max_Anzahl Then
                Max_Anzahl = Anzahl
                Längste_Y_Koordinate = Importdaten(Index).Y
            End If
        Next

        Return Max_Anzahl

    End Function

    Private Shared Function Importdaten_unzulässige_Zeichen_filtern(Wert As String) As String

        Return NorbeTia.Basis.Funktionen.String_entferne_nicht_druckbare_Zeichen(Wert)

    End Function

    ''' <summary>
    ''' von_PNR und bis_PNR dürfen nicht null sein!
    ''' </summary>
    ''' <param name="von_PNR"></param>
    ''' <param name="bis_PNR"></param>
    ''' <param name="von_PNR_Rückgabe">in Dezimalformat setzen, oder kleinster Decimal-Wert bei ungesetzt</param>
    ''' <param name="bis_PNR_Rückgabe">in Dezimalformat setzen, oder größter Decimal-Wert bei ungesetzt</param>
    Private Shared Sub Initialisiere_von_bis_PNR(von_PNR As String, bis_PNR As String, ByRef von_PNR_Rückgabe As Decimal, ByRef bis_PNR_Rückgabe As Decimal)

        Dim von_PNR_interne As Decimal = Decimal.MinValue
        Dim bis_PNR_interne As Decimal = Decimal.MaxValue
        Dim Zwischenspeicher As Decimal

        ' Nothing and blank input count as empty and leave that bound at the Decimal extreme, so
        ' the range stays open on that side.
        If von_PNR IsNot Nothing Then von_PNR = von_PNR.Trim Else von_PNR = ""
        If bis_PNR IsNot Nothing Then bis_PNR = bis_PNR.Trim Else bis_PNR = ""

        ' The dot is replaced with a comma before parsing with the current culture, so both "12.5"
        ' and "12,5" parse only when the comma is the decimal separator. Non-numeric input throws.
        If von_PNR <> "" Then von_PNR_interne = System.Convert.ToDecimal(von_PNR.Replace(".", ","))
        If bis_PNR <> "" Then bis_PNR_interne = System.Convert.ToDecimal(bis_PNR.Replace(".", ","))

        ' von- und bis-Punktnummer vertauschen, falls diese verkehrt herum angegeben wurden!
        If von_PNR_interne > bis_PNR_interne Then
            Zwischenspeicher = bis_PNR_interne
            bis_PNR_interne = von_PNR_interne
            von_PNR_interne = Zwischenspeicher
        End If

        von_PNR_Rückgabe = von_PNR_interne
        bis_PNR_Rückgabe = bis_PNR_interne

    End Sub

End Class
