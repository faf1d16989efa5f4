Imports NorbeTia.Basis

''' <summary>
''' Grundklasse der robotischen Alrinor TPS/TS-Instrumente und kompatibler (GeoCOM, %R1Q). Messen,
''' Anfahren, ATR, Tracklight, Laserpointer und Laserlot kommen von Alrinor_TPS_1200; hier stehen
''' Einloggen, Lock, Prismensuche, Joystick, Winkelabfrage und Atmosphäre.
''' Winkel gehen im Bogenmaß über die Leitung, Rückgabewerte sind GeoCOM-Returncodes (0 = OK).
''' </summary>
Public MustInherit Class Alrinor_TPS_TS_kompatibel
    Inherits Alrinor_TPS_1200

    Private _Timeout_ms As Integer = 25000

    ''' <summary>
    ''' Sendet eine GeoCOM-Anfrage und gibt den Returncode der Antwort zurück; ohne Verbindung oder
    ''' ohne Antwort -1.
    ''' </summary>
    Private Function GeoCOM_Anfrage(Befehl As String, ByRef Antwort As String, Optional Timeout_ms As Integer = -1) As Integer
        Antwort = String.Empty
        SchnittstellenManager_Öffnen(True)
        If Not Schnittstelle_wurde_geöffnet Then Return -1
        If Not SchnittstellenManager_sende_Daten(vbLf & "%R1Q," & Befehl & vbCrLf, 5000) Then Return -1
        If Not SchnittstellenManager_empfange_Daten(Antwort, 10, If(Timeout_ms > 0, Timeout_ms, _Timeout_ms)) Then Return -1
        Return Alrinor.RC_bilden(Antwort)
    End Function

    ''' <summary>
    ''' Die Werte nach dem Returncode, z.B. "%R1P,0,0:0,1.5,1.6" ergibt {1.5, 1.6}.
    ''' </summary>
    Private Shared Function GeoCOM_Werte(Antwort As String) As Double()
        Dim Teile() As String = Antwort.Substring(Antwort.IndexOf(":"c) + 1).Trim.Split(","c)
        Dim Werte As New List(Of Double)
        For i As Integer = 1 To Teile.Length - 1
            Werte.Add(Val(Teile(i)))
        Next
        Return Werte.ToArray
    End Function

    Private Shared Function Bogenmaß(Gon As Double) As String
        Return LTrim(Str(Gradmaß_zu_Bogenmaß(Gon)))
    End Function

    ''' <summary>
    ''' Feinanzielung auf das Prisma (AUT_FineAdjust) im eingestellten Suchsektor.
    ''' </summary>
    Public Overrides Function auf_Prisma_einloggen() As Integer
        Dim Antwort As String = String.Empty
        Return GeoCOM_Anfrage("9037:" & Suchsektor(Parameter.eSpezielle_Einstellung.Prismensuche_Sektor_H) & "," & Suchsektor(Parameter.eSpezielle_Einstellung.Prismensuche_Sektor_V) & ",0", Antwort)
    End Function

    ''' <summary>
    ''' Suchsektor in Bogenmaß; ohne Einstellung 10 gon.
    ''' </summary>
    Private Shared Function Suchsektor(Einstellung As Parameter.eSpezielle_Einstellung) As String
        Dim Wert As String = Parameter.Spezielle_Einstellung(Einstellung)
        If Not IsNumeric(Wert) Then Wert = "10"
        Return Bogenmaß(CDbl(Wert))
    End Function

    ''' <summary>
    ''' Schaltet die Zielverfolgung (AUS_SetUserLockState) ein / aus; beim Einschalten wird auf das
    ''' Prisma eingeloggt (AUT_LockIn). True, wenn alle Anfragen mit 0 beantwortet wurden.
    ''' </summary>
    Public Overrides Function ATR_Lock_An_Aus(Einschalten As Boolean) As Boolean
        Dim Antwort As String = String.Empty
        If GeoCOM_Anfrage("18007:" & If(Einschalten, "1", "0"), Antwort) <> 0 Then Return False
        If Einschalten Then Return GeoCOM_Anfrage("9013:", Antwort) = 0
        Return True
    End Function

    ''' <summary>
    ''' True, wenn das Instrument auf ein Prisma eingeloggt ist (MOT_ReadLockStatus = 1).
    ''' </summary>
    Public Overrides Function Lockstatus() As Boolean
        Dim Antwort As String = String.Empty
        If GeoCOM_Anfrage("6021:", Antwort) <> 0 Then Return False
        Dim Werte() As Double = GeoCOM_Werte(Antwort)
        Return Werte.Length > 0 AndAlso Werte(0) = 1
    End Function

    ''' <summary>
    ''' Standard: Suche im eingestellten Sektor (AUT_Search) und Feinanzielung; Powersearch L / R
    ''' sucht links / rechts herum, H hin und her (AUT_PS_SearchNext). Eine GeoCOM-Suche lässt sich
    ''' nicht abbrechen: Abbrechen gibt 0 zurück.
    ''' </summary>
    Public Overrides Function Prismensuche(Modus As ePrismensucheModus) As Integer
        Dim Antwort As String = String.Empty
        Statusmeldung(eStatusmeldung.Prisma_suchen)
        Select Case Modus
            Case ePrismensucheModus.Abbrechen
                Return 0
            Case ePrismensucheModus.ALRINOR_Powersearch_L
                Return GeoCOM_Anfrage("9051:-1,0", Antwort, 60000)
            Case ePrismensucheModus.ALRINOR_Powersearch_R
                Return GeoCOM_Anfrage("9051:1,0", Antwort, 60000)
            Case ePrismensucheModus.ALRINOR_Powersearch_H
                Return GeoCOM_Anfrage("9051:1,1", Antwort, 60000)
            Case Else
                Dim RC As Integer = GeoCOM_Anfrage("9029:" & Suchsektor(Parameter.eSpezielle_Einstellung.Prismensuche_Sektor_H) & "," & Suchsektor(Parameter.eSpezielle_Einstellung.Prismensuche_Sektor_V) & ",0", Antwort, 60000)
                If RC <> 0 Then Return RC
                Return auf_Prisma_einloggen()
        End Select
    End Function

    ''' <summary>
    ''' Startet (MOT_StartController, konstante Geschwindigkeit) bzw. stoppt die Motorsteuerung.
    ''' </summary>
    Public Overrides Function Joystick_An_Aus(Einschalten As Boolean) As Integer
        Dim Antwort As String = String.Empty
        If Einschalten Then Return GeoCOM_Anfrage("6001:5", Antwort)
        Return GeoCOM_Anfrage("6002:0", Antwort)
    End Function

    ''' <summary>
    ''' Drehgeschwindigkeiten in rad/s (MOT_SetVelocity).
    ''' </summary>
    Public Overrides Function Joystick_Geschwindigkeit_ändern(H As Double, V As Double) As Integer
        Dim Antwort As String = String.Empty
        Return GeoCOM_Anfrage("6004:" & LTrim(Str(H)) & "," & LTrim(Str(V)), Antwort)
    End Function

    ''' <summary>
    ''' Richtung und Zenitwinkel in gon ohne Streckenmessung (TMC_GetAngle5).
    ''' </summary>
    Public Overrides Function Richtung_und_Zenitwinkel_messen(ByRef Richtung As Double, ByRef Zenit As Double) As Boolean
        Dim Antwort As String = String.Empty
        Richtung = 0
        Zenit = 0
        If GeoCOM_Anfrage("2107:1", Antwort) <> 0 Then Return False
        Dim Werte() As Double = GeoCOM_Werte(Antwort)
        If Werte.Length < 2 Then Return False
        Richtung = Runden(Bogenmaß_zu_Gradmaß(Werte(0)), 4)
        Zenit = Runden(Bogenmaß_zu_Gradmaß(Werte(1)), 4)
        Return True
    End Function

    ''' <summary>
    ''' Liest Temperatur (°C) und Luftdruck (hPa) der atmosphärischen Korrektur (TMC_GetAtmCorr).
    ''' </summary>
    Public Overrides Function GetAtmCorr(ByRef Temperatur As Double, ByRef Luftdruck As Double) As Boolean
        Dim Antwort As String = String.Empty
        If GeoCOM_Anfrage("2029:", Antwort) <> 0 Then Return False
        Dim Werte() As Double = GeoCOM_Werte(Antwort)
        If Werte.Length < 4 Then Return False
        Luftdruck = Werte(1)
        Temperatur = Werte(2)
        Return True
    End Function

    ''' <summary>
    ''' Setzt Temperatur und Luftdruck (TMC_SetAtmCorr); Wellenlänge und Feuchttemperatur bleiben wie
    ''' vom Instrument gelesen.
    ''' </summary>
    Public Overrides Function SetAtmCorr(Temperatur As Double, Luftdruck As Double) As Boolean
        Dim Antwort As String = String.Empty
        If GeoCOM_Anfrage("2029:", Antwort) <> 0 Then Return False
        Dim Werte() As Double = GeoCOM_Werte(Antwort)
        If Werte.Length < 4 Then Return False
        Return GeoCOM_Anfrage("2028:" & LTrim(Str(Werte(0))) & "," & LTrim(Str(Luftdruck)) & "," & LTrim(Str(Temperatur)) & "," & LTrim(Str(Werte(3))), Antwort) = 0
    End Function

    ''' <summary>Auflösung, Kompression und JPEG-Qualität der Übersichtskamera (GeoCOM CAM_*-Werte).</summary>
    Public Enum eCamResolution
        VGA320 = 5
    End Enum
    Public Enum eCamCompression
        NoCompression = 1
    End Enum
    Public Enum eJPEGQuality
        Standard = 0
    End Enum

    ''' <summary>
    ''' Nimmt mit der Übersichtskamera ein Bild auf, das das Instrument unter dem Namen Dateiname im
    ''' internen Speicher ablegt (CAM_SetCameraProperties, CAM_SetActualImageName, CAM_TakeImage);
    ''' Warten_bis_bereit fragt vorher CAM_IsCameraReady ab. True, wenn alles mit 0 beantwortet wurde.
    ''' </summary>
    Public Function Foto_erstellen(Dateiname As String, Auflösung As eCamResolution, Kompression As eCamCompression, Qualität As eJPEGQuality, Warten_bis_bereit As Boolean) As Boolean
        Dim Antwort As String = String.Empty
        If Warten_bis_bereit AndAlso GeoCOM_Anfrage("23627:0", Antwort) <> 0 Then Return False
        If GeoCOM_Anfrage("23633:0," & CInt(Auflösung) & "," & CInt(Kompression) & "," & CInt(Qualität), Antwort) <> 0 Then Return False
        If GeoCOM_Anfrage("23622:0,""" & Dateiname & """", Antwort) <> 0 Then Return False
        Return GeoCOM_Anfrage("23623:0", Antwort, 60000) = 0
    End Function

    ''' <summary>
    ''' Lädt die Kamerabilder des internen Speichers, deren Name mit Dateiname beginnt, blockweise
    ''' (FTR_SetupList / FTR_List, FTR_SetupDownload / FTR_Download) in den Ordner Zielpfad.
    ''' </summary>
    Public Sub Fotos_übertragen(Zielpfad As String, Dateiname As String)
        Dim Antwort As String = String.Empty
        Dim Dateien As New List(Of String)
        If GeoCOM_Anfrage("23313:0,170,""""", Antwort) <> 0 Then Exit Sub
        Dim Weiter As String = "0"
        Do While GeoCOM_Anfrage("23314:" & Weiter, Antwort) = 0
            Dim Teile() As String = GeoCOM_Teile(Antwort)
            If Teile.Length > 2 AndAlso Teile(2).Trim(""""c).StartsWith(Dateiname, StringComparison.OrdinalIgnoreCase) Then Dateien.Add(Teile(2).Trim(""""c))
            If Teile.Length < 2 OrElse Teile(1) = "1" Then Exit Do
            Weiter = "1"
        Loop
        GeoCOM_Anfrage("23315:", Antwort)
        For Each Datei As String In Dateien
            If GeoCOM_Anfrage("23303:0,170,""" & Datei & """,450", Antwort) <> 0 Then Continue For
            Dim Blöcke As Integer = CInt(Val(GeoCOM_Teile(Antwort).Last))
            Using Ziel As New IO.FileStream(IO.Path.Combine(Zielpfad, IO.Path.GetFileName(Datei)), IO.FileMode.Create)
                For Block As Integer = 1 To Blöcke
                    If GeoCOM_Anfrage("23304:" & Block, Antwort) <> 0 Then Exit For
                    Dim Hex As String = GeoCOM_Teile(Antwort)(1).Trim("'"c, """"c)
                    For i As Integer = 0 To Hex.Length - 2 Step 2
                        Ziel.WriteByte(Convert.ToByte(Hex.Substring(i, 2), 16))
                    Next
                Next
            End Using
            GeoCOM_Anfrage("23305:", Antwort)
        Next
    End Sub

    ''' <summary>Die Felder der Antwort nach dem Doppelpunkt als Text; Feld 0 ist der Returncode.</summary>
    Private Shared Function GeoCOM_Teile(Antwort As String) As String()
        Return Antwort.Substring(Antwort.IndexOf(":"c) + 1).Trim.Split(","c)
    End Function

End Class

''' <summary>
''' Alrinor TPS/TS mit RadioHandle: dieselben Befehle und Fähigkeiten wie mit externem Funkgerät.
''' </summary>
Public Class Alrinor_TPS_TS_RadioHandle : Inherits Alrinor_TPS_TS_extFunk

    Sub New()
        MyBase.New()
        _Tachymetertyp = eTachymetertypen.Alrinor_TPS_TS_RadioHandle
    End Sub

End Class

''' <summary>
''' Alrinor TPS/TS mit RadioHandle und Lotstock (AP20, schräg); misst wie mit RadioHandle.
''' </summary>
Public Class Alrinor_TPS_TS_RadioHandle_Schrägmessung : Inherits Alrinor_TPS_TS_RadioHandle

    Sub New()
        MyBase.New()
        _Tachymetertyp = eTachymetertypen.Alrinor_TPS_TS_RadioHandle_Schräg
    End Sub

End Class

''' <summary>
''' Programm läuft auf dem Alrinor TS selbst (onboard); dieselben Befehle und Fähigkeiten wie mit
''' externem Funkgerät.
''' </summary>
Public Class Alrinor_TS_onboard : Inherits Alrinor_TPS_TS_extFunk

    Sub New()
        MyBase.New()
        _Tachymetertyp = eTachymetertypen.Alrinor_TS_onboard
    End Sub

End Class
