' Shared GPS helpers cover several tasks: an arc-intersection dialog, a sun azimuth estimate, a
' delayed measurement button, point-shift averaging with a matching arrow image, a Bluetooth
' device picker and a connection-test log window. The two overlay dialogs (arc intersection and
' connection test) both use a borderless overlay form with KeyPreview. Each waits in a polling
' loop with Application.DoEvents until a shared cancel flag or a result ends the loop, then tears
' the form down. For the connection test, Init_Verbindungstest_GPS must run before
' Log_Verbindungstest_GPS has any visible effect, and Log_Verbindungstest_anzeigen_GPS ends it.
' Punktverschub reads the point-number list that Punktverschub_Punktnummernliste persists in the
' database.
Imports System.IO
Imports NorbeTia.Basis.Formeln_und_Konstanten
Imports NorbeTia.Basis.Mathematische_Objekte_globale_Funktionen
Imports NorbeTia.Tachymeter
Imports NorbeTia.Formeln
Imports NorbeTia.Formeln.Rechenparameter
Imports System.Math
Imports NorbeTia.Basis
Imports Microsoft.VisualBasic.ApplicationServices
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.CommonControls
Imports NorbeTia.Basis.Funktionen
Imports InTheHand.Net.Sockets
Imports InTheHand.Net.Bluetooth
Imports NorbeTia.GNSS
Imports System.Runtime.InteropServices
Imports NorbeTia.Schnittstellen
Imports MideVo_Controls

Partial Public NotInheritable Class Funktionen

    Partial Public NotInheritable Class GPS

#Region "GPS_Bogenschnitt"

        ''' <summary> 
        ''' 'Einschub' aus: GPS_Messung
        ''' </summary> 
        Public Shared Sub GPS_Bogenschnitt_Dialog(ByVal GPS_Form As frmGPS_Messung, ByVal GPS_Punkt1 As GPS_Punkt, ByRef Ergebnis As GPS_Punkt)
            ' The control is built and shown before Start is called, so the overlay is already
            ' visible when the control starts working.
            Cursor_Waitcursor()
            System.Windows.Forms.Application.DoEvents()
            _ctrl_BS = New ctrlGPS_Bogenschnitt(GPS_Form, GPS_Punkt1)
            _GPSBogenschnitt_OverlayForm = New NorbeTia_OverlayForm
            _GPSBogenschnitt_OverlayForm.KeyPreview = True
            _GPSBogenschnitt_OverlayForm_abgebrochen = False
            _ctrl_BS.Location = zentrierte_Location_für_Control(_ctrl_BS, Nothing)
            _GPSBogenschnitt_OverlayForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            _GPSBogenschnitt_OverlayForm.Controls.Add(_ctrl_BS)
            _GPSBogenschnitt_OverlayForm.Show()
            Cursor_Default()
            Application.DoEvents()
            ' Ergebnis stays Nothing unless the control finishes with OK; cancelling, another
            ' DialogResult or an exception all leave it Nothing.
            Ergebnis = Nothing
            Try
                Dim _ctrl_BS_gestartet As Boolean = False
                ' This polls instead of using ShowDialog, so keys reach the overlay's handlers,
                ' and the Escape-style flag on the overlay can end the wait as well as the
                ' control's DialogResult.
                Do
                    If Not _ctrl_BS_gestartet Then
                        _ctrl_BS.Start()
                        _ctrl_BS_gestartet = True
                    End If
                    System.Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
                    Application.DoEvents()
                Loop Until _GPSBogenschnitt_OverlayForm_abgebrochen OrElse (_ctrl_BS.DialogResult <> DialogResult.None)
                If _ctrl_BS.DialogResult = Windows.Forms.DialogResult.OK Then
                    Ergebnis = _ctrl_BS.GPS_Punkt_nach_Schnitt
                End If
            Catch ex As Exception
                Fehlerdialog(ex, "Fehler bei GPS / indirekte Messung aufgetreten!")
            End Try
            ' Cleanup sits after the Try block, so the control and overlay are released on
            ' success, cancel and error alike.
            _ctrl_BS.Schließen_und_Aufräumen()
            _GPSBogenschnitt_OverlayForm.Close()
            _GPSBogenschnitt_OverlayForm.Dispose()
            Application.DoEvents()
        End Sub
        ''' <summary>
        ''' KeyPreview on the overlay routes keystrokes here first, and they are forwarded to the
        ''' intersection control.
        ''' </summary>
        Private Shared Sub _GPSBogenschnitt_OverlayForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _GPSBogenschnitt_OverlayForm.KeyDown
            _ctrl_BS.KeyDown(sender, e)
        End Sub

        Private Shared Sub _GPSBogenschnitt_OverlayForm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _GPSBogenschnitt_OverlayForm.KeyPress
            _ctrl_BS.KeyPress(sender, e)
        End Sub
#End Region

        ''' <summary>
        ''' Bestimmt den Azimut zur Sonne vom aktuellen Standort aus.
        ''' </summary>
        ''' <param name="Position_aktuell">Aktuelle Position in WGS84</param>
        ''' <returns>Azimut zur Sonne [°]</returns>
        Public Shared Function Absteckung_Sonnenwinkel(ByVal Position_aktuell As frmGPS_Messung.PNR_gemittelte_Koordinaten) As Double

            ' Sonne stays 0 if any step throws, so callers get 0° on failure.
            Dim Sonne As Double = 0.0# '[°]
            Try
                Dim f As Double = π / 180.0#           '(Gradmaß --> Bogenmaß)
                Dim _now As DateTime = Now
                ' Removing one hour during daylight saving turns local time into standard time
                ' before the hour angle is computed.
                If _now.IsDaylightSavingTime Then _now = _now.AddHours(-1)
                Dim stunde As Integer = _now.Hour 'Stunden
                If stunde < 0 Then stunde = 24 - stunde
                Dim sekunde As Integer = _now.Second 'Sekunden
                Dim minuten As Integer = _now.Minute 'Minuten
                Dim monat As Integer = _now.Month
                Dim tag As Integer = _now.Day

                'Ort
                'Länge (GPS) [°]
                Dim lonGPS As Double
                Dim latGPS As Double
                ' Receiver coordinates are used only when both latitude and longitude are
                ' positive; otherwise a fixed default position is used.
                If Position_aktuell.GGA_Breite > 0 AndAlso Position_aktuell.GGA_Länge > 0 Then
                    lonGPS = Position_aktuell.GGA_Länge
                    latGPS = Position_aktuell.GGA_Breite
                Else
                    'Default
                    lonGPS = 6.19 'Essen, entspricht Auswertergebnissen mittels: http://www.aoq.tu-berlin.de/astronomie/sonnenstand.html
                    latGPS = 51.31
                End If

                'Zeitgleichung
                Dim fzeitgle As Double = ((monat - 1) * 30.3 + tag - 1 + (stunde + minuten / 60 + sekunde / 3600 - 12) / 24) / 365 'Jahreszahl, genauer
                ' A trigonometric series in the year fraction gives the declination in radians,
                ' and dividing by f converts it to degrees.
                Dim beta As Double = (0.006918 - 0.399912 * Cos(2 * π * fzeitgle) + 0.070257 * Sin(2 * π * fzeitgle) - 0.006758 * Cos(4 * π * fzeitgle)) / f 'Deklination der Sonne zum Mittag
                ' 229.18 is 1440/(2π), the number of minutes per radian, so the result is in
                ' minutes of time.
                Dim zgl As Double = 229.18 * (0.000075 + 0.001868 * Cos(2 * π * fzeitgle) - 0.032077 * Sin(2 * π * fzeitgle) - 0.014615 * Cos(4 * π * fzeitgle) - 0.040849 * Sin(4 * π * fzeitgle)) 'Zeitgleichung in Minuten
                ' Builds minutes of day corrected by the equation of time, plus 4 minutes per
                ' degree of longitude, minus a fixed 60 minutes. Dividing by 4 turns minutes into
                ' degrees, and subtracting 180 centres the result on noon. Example: 12:00, zgl 0,
                ' longitude 15 gives (720 + 60 − 60)/4 − 180 = 0°.
                Dim tau As Double = (stunde * 60 + minuten + sekunde / 60 + zgl + 4 * (lonGPS) - 60 * 1) / 4 - 180 ' Stundenwinkel
                Dim h As Double = Asin(Sin(f * latGPS) * Sin(f * beta) + Cos(f * latGPS) * Cos(f * beta) * Cos(f * tau)) / f 'Berechnung der Höhe im Gradmaß
                Dim azim As Double = -((Sin(f * latGPS) * Sin(f * h)) - Sin(f * beta)) / (Cos(f * latGPS) * Sin(Acos(Sin(f * h))))
                ' Compares the decimal hour with local solar noon, 12 + (15 − lon)/15 − zgl/60.
                ' Example: longitude 6.19 and zgl 0 put noon near 12:35. Before noon the azimuth
                ' is acos(azim); after noon it is mirrored to 360° minus that value.
                If stunde + (minuten / 60) + (sekunde / 3600) <= (12 + (((15 - lonGPS) / 15)) - zgl / 60) Then
                    Sonne = Acos(azim) / f
                Else
                    Sonne = 360 - (Acos(azim) / f)
                End If
            Catch ex As Exception
                ' With a debugger attached it stops there; otherwise the error dialog appears only
                ' once, guarded by a shared flag.
                If Debugger.IsAttached Then
                    Debugger.Break()
                ElseIf Not _Absteckwerte_Sonne_Fehler_geloggt Then
                    Fehlerdialog(ex, "Fehler bei der Bestimmung der Sonnenhöhe!")
                    _Absteckwerte_Sonne_Fehler_geloggt = True
                End If
            End Try

            Return Sonne

        End Function

        ''' <summary> 
        ''' 'Einschub' aus: GPS_Messung
        ''' </summary> 
        Public Shared Sub Messungsverzögerung(ByRef cmdMessung As Object)
            ' The INI value is a delay in seconds; "0" or blank skips the delay entirely.
            Dim Verzögerung As String = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.GPS_Messungsverzögerung)
            If Verzögerung <> "0" AndAlso Verzögerung.Trim <> String.Empty Then
                Dim Sekunden As Double
                Try
                    ' Dots become commas before parsing, which assumes the current culture uses a
                    ' comma decimal separator. An unparsable value leaves the button untouched and
                    ' skips the delay.
                    Sekunden = Convert.ToDouble(Verzögerung.Replace(".", ","))
                Catch ex As Exception
                    Exit Sub
                End Try
                If TypeOf cmdMessung Is ImageButton_MideVo Then
                    With CType(cmdMessung, ImageButton_MideVo)
                        .Enabled = False
                        .Text = String.Empty
                    End With
                ElseIf TypeOf cmdMessung Is ItemLink_MideVo Then
                    With CType(cmdMessung, ItemLink_MideVo)
                        .Enabled = False
                        .Text = String.Empty
                    End With
                End If
                Try
                    Dim Stoppuhr As New Stopwatch
                    Stoppuhr.Start()
                    ' Appends ". " every 500 ms while pumping messages, so a 2-second delay shows
                    ' about four dots. The button stays disabled until the time has run out.
                    Do While Stoppuhr.ElapsedMilliseconds < Sekunden * 1000
                        If TypeOf cmdMessung Is ImageButton_MideVo Then
                            With CType(cmdMessung, ImageButton_MideVo)
                                .Text = .Text & ". "
                            End With
                        ElseIf TypeOf cmdMessung Is ItemLink_MideVo Then
                            With CType(cmdMessung, ItemLink_MideVo)
                                .Text = .Text & ". "
                            End With
                        End If
                        Application.DoEvents()
                        System.Threading.Thread.Sleep(500)
                    Loop
                    Stoppuhr.Stop()
                Catch ex As Exception
                End Try
                ' The button is enabled again even if the wait loop threw.
                If TypeOf cmdMessung Is ImageButton_MideVo Then
                    CType(cmdMessung, ImageButton_MideVo).Enabled = True
                ElseIf TypeOf cmdMessung Is ItemLink_MideVo Then
                    CType(cmdMessung, ItemLink_MideVo).Enabled = True
                End If
            End If
        End Sub

#Region "Punktverschub"
        ''' <summary> 
        ''' 'Einschub' aus: GPS_Messung
        ''' </summary> 
        Public Shared Property Punktverschub_Punktnummernliste As String
            Get
                ' Persisted as a database parameter with an empty default. The value is a
                ' comma-separated list of point numbers that Punktverschub splits.
                Return Globale_Objekte.SQL_Datenbankzugriff.getParameter("GPS_Punktverschub_PNR", "")
            End Get
            Set(ByVal value As String)
                Globale_Objekte.SQL_Datenbankzugriff.setParameter("GPS_Punktverschub_PNR", value)
            End Set
        End Property

        ''' <summary> 
        ''' 'Einschub' aus: GPS_Messung
        ''' </summary> 
        Public Class Punktverschub_Einzelergebnis
            ''' <summary>
            ''' Holds one point's shift: dX and dY are new minus old coordinates, and Richtung is in
            ''' degrees, as filled by Punktverschub.
            ''' </summary>
            Public PNR As String
            Public dX As Double
            Public dY As Double
            Public Strecke As Double
            Public Richtung As Double
        End Class

        ''' <summary> 
        ''' 'Einschub' aus: GPS_Messung
        ''' </summary> 
        Public Shared Sub Punktverschub(ByVal Punktnummernliste As String, ByRef dX As Double, ByRef dY As Double, ByRef Strecke As Double, ByRef Richtung As Double, Optional ByRef Einzelergebnisse As List(Of Punktverschub_Einzelergebnis) = Nothing)
            ' Outputs are reset first, so a list with no usable point returns zeros and an empty
            ' Einzelergebnisse.
            Einzelergebnisse = New List(Of Punktverschub_Einzelergebnis)
            dX = 0.0#
            dY = 0.0#
            Strecke = 0.0#
            Richtung = 0.0#
            Try
                Dim PNR_Liste As List(Of String) = String_zu_Generic_List(Punktnummernliste, ",")
                If PNR_Liste.Count > 0 Then
                    For i = 0 To PNR_Liste.Count - 1
                        Dim PNR As String = PNR_Liste(i)
                        Dim p_index As Integer = -1
                        Dim _Punkt As Punkt = Ermittle_Punkt_zu_PNR(PNR, p_index)
                        If _Punkt IsNot Nothing Then
                            Dim Lagen_I As List(Of Lage) = _Punkt.Lagen_zu_LST(GPS_StandardLST)
                            ' A point counts only when it has exactly two positions in the
                            ' standard GPS list and exactly one of them is marked as old.
                            If Lagen_I.Count = 2 Then
                                If Lagen_I(0).ist_Alt_Lage <> Lagen_I(1).ist_Alt_Lage Then
                                    Dim Einzelergebnis As New Punktverschub_Einzelergebnis
                                    Dim Lage_neu As Lage = If(Lagen_I(0).ist_Alt_Lage, Lagen_I(0), Lagen_I(1))
                                    Dim Lage_alt As Lage = If(Lagen_I(0).ist_Alt_Lage, Lagen_I(1), Lagen_I(0))
                                    Dim dYI As Double = Lage_neu.Y - Lage_alt.Y
                                    Dim dXI As Double = Lage_neu.X - Lage_alt.X
                                    ' A zero dX is nudged to a tiny value so the Atan division
                                    ' below cannot divide by zero; the direction then comes out as
                                    ' about ±90°.
                                    If dXI = 0 Then
                                        dXI = 1.0E-17
                                    End If
                                    ' Strecke_I is the plain distance divided by QStr.
                                    Dim Strecke_I As Double = Sqrt(dXI * dXI + dYI * dYI) / QStr
                                    ' Atan only returns −π/2..π/2, so π is added when dX is
                                    ' negative to reach the other half-circle. Example: dX = −1,
                                    ' dY = −1 gives π/4 + π, which is 225°.
                                    Dim Richtung_I As Double = Atan(dYI / dXI)
                                    If dXI < 0 Then
                                        Richtung_I += π
                                    End If
                                    ' Folds the angle into 0..2π. Example: dX = 1, dY = −1 gives
                                    ' −π/4, which the loop turns into 7π/4, or 315°.
                                    Do While Richtung_I < 0 OrElse Richtung_I > (2 * π)
                                        Richtung_I -= (2 * π) * Sign(Richtung_I)
                                    Loop
                                    ' Truncates the direction to 8 decimal places of radians
                                    ' before it is converted to degrees.
                                    Richtung_I = Int(Richtung_I * 10 ^ 8) / 10 ^ 8
                                    With Einzelergebnis
                                        .PNR = _Punkt.Punktnummer
                                        .dX = dXI
                                        .dY = dYI
                                        .Strecke = Strecke_I
                                        .Richtung = Bogenmaß_zu_Gradmaß(Richtung_I)
                                        Einzelergebnisse.Add(Einzelergebnis)
                                    End With
                                End If
                            End If
                        End If
                    Next
                End If
                ' dX, dY and distance are plain arithmetic means. Direction is averaged through
                ' the summed sines and cosines, so 350° and 10° average to 0° rather than 180°.
                If Einzelergebnisse.Count > 0 Then
                    Dim Summe_Sin As Double = 0.0#
                    Dim Summe_Cos As Double = 0.0#
                    For i = 0 To Einzelergebnisse.Count - 1
                        With Einzelergebnisse(i)
                            dX += .dX
                            dY += .dY
                            Strecke += .Strecke
                            Summe_Sin += Sin(Gradmaß_zu_Bogenmaß(.Richtung))
                            Summe_Cos += Cos(Gradmaß_zu_Bogenmaß(.Richtung))
                        End With
                    Next
                    dX = dX / Einzelergebnisse.Count
                    dY = dY / Einzelergebnisse.Count
                    Strecke = Strecke / Einzelergebnisse.Count
                    Richtung = Bogenmaß_zu_Gradmaß(Global.NorbeTia.Formeln.Helfer.WinkelOk(Atan2(Summe_Sin, Summe_Cos)))
                End If
            Catch ex As Exception
                ' Errors are only written to the error log, with no dialog.
                Fehler_Log_Datei_schreiben(ex, "Fehler bei der Berechnung des Punktverschubs!", False)
            End Try
        End Sub

        ''' <summary> 
        ''' 'Einschub' aus: GPS_Messung
        ''' </summary> 
        Public Shared Function Punktverschub_Image_zu_Richtung(ByVal Richtung As Double, Optional ByVal ImageHeight As Integer = 64) As Image

            ' The scaled-down image list is built on the first call with a height below 64 and
            ' then cached. The scale factor is ImageHeight/64, so 32 gives 0.5.
            If ImageHeight < 64 AndAlso _Punktverschub_Images_klein Is Nothing Then
                _Punktverschub_Images_klein = Skaliere_ImageList(myfrmGPSMessung.ImageList_Punktverschub, ImageHeight / 64.0#, ImageHeight / 64.0#)
            End If
            Dim _Punktverschub_Images As ImageList = If(ImageHeight < 64, _Punktverschub_Images_klein, myfrmGPSMessung.ImageList_Punktverschub)

            ' Rounded degrees are mapped to 50° sectors that pick images 1 to 7. Example: 100°
            ' gives image 2. Values from 0 to 25, negatives and anything above 375 fall through to
            ' image 0.
            Select Case Round(Richtung)
                Case 26 To 75
                    Return _Punktverschub_Images.Images(1)
                Case 76 To 125
                    Return _Punktverschub_Images.Images(2)
                Case 126 To 175
                    Return _Punktverschub_Images.Images(3)
                Case 176 To 225
                    Return _Punktverschub_Images.Images(4)
                Case 226 To 275
                    Return _Punktverschub_Images.Images(5)
                Case 276 To 325
                    Return _Punktverschub_Images.Images(6)
                Case 326 To 375
                    Return _Punktverschub_Images.Images(7)
                Case Else
                    Return _Punktverschub_Images.Images(0)
            End Select

        End Function
#End Region


        ''' <summary> 
        ''' 'Einschub' aus: GPS_Messung
        ''' </summary> 
        Public Shared Sub Bluetooth_Geräte_Auswahldialog_GPS(ByRef dlgResult As DialogResult)
            Try
                ' When called off the UI thread, the method re-invokes itself on the main form.
                ' The ByRef result travels in the args array and is read back from args(0) after
                ' Invoke returns.
                If myfrmMain.InvokeRequired Then
                    Dim args As Object() = {dlgResult}
                    myfrmMain.Invoke(New Bluetooth_Geräte_Auswahldialog_Invoker(AddressOf Bluetooth_Geräte_Auswahldialog_GPS), args)
                    dlgResult = CType(args(0), DialogResult)
                Else
                    ' The Bluetooth parameter form is created once and reused, and it is set to
                    ' the GPS antenna device type before each showing.
                    If myfrmParameter_Bluetooth Is Nothing Then myfrmParameter_Bluetooth = New frmParameter_Bluetooth
                    myfrmParameter_Bluetooth.init_Gerätetyp(frmParameter_Bluetooth.Gerätetyp.GPS_Antenne)
                    myfrmParameter_Bluetooth.ShowDialog()
                    Form_Dispose_x86(myfrmParameter_Bluetooth)
                    dlgResult = myfrmParameter_Bluetooth.DialogResult
                End If
            Catch ex As Exception
                Fehlerdialog(ex, "Fehler bei der Anzeige des Bluetooth-Dialogs!")
            End Try
        End Sub
        ''' <summary>
        ''' Its ByRef signature matches Bluetooth_Geräte_Auswahldialog_GPS, so it can re-enter that
        ''' method through Invoke.
        ''' </summary>
        Private Delegate Sub Bluetooth_Geräte_Auswahldialog_Invoker(ByRef dlgResult As DialogResult)

#Region "Log Verbindungstest"

        Private Shared Sub Verbindungstest_RTF_OverlayForm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _Verbindungstest_RTF_OverlayForm_GPS.KeyPress
            ' Escape cancels only once the OK button is enabled, which happens in
            ' Log_Verbindungstest_anzeigen_GPS after the test has finished.
            If e.KeyChar = Chr(Keys.Escape) Then
                e.Handled = True
                If _Verbindungstest_RTF_Anzeige_GPS IsNot Nothing Then
                    If _Verbindungstest_RTF_Anzeige_GPS.cmdOK.Enabled Then
                        _Verbindungstest_RTF_OverlayForm_GPS_abgebrochen = True
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' 'Einschub' aus: GPS_Messung
        ''' </summary>
        Public Shared Sub Init_Verbindungstest_GPS()
            ' Creates the log viewer and overlay that Log_Verbindungstest_GPS writes into. OK
            ' stays disabled so the window cannot be closed while the test is still running.
            _Verbindungstest_RTF_Anzeige_GPS = New ctrlRTF_Anzeige
            _Verbindungstest_RTF_OverlayForm_GPS = New NorbeTia_OverlayForm
            _Verbindungstest_RTF_OverlayForm_GPS.KeyPreview = True
            _Verbindungstest_RTF_OverlayForm_GPS_abgebrochen = False
            _Verbindungstest_RTF_Anzeige_GPS.Location = zentrierte_Location_für_Control(_Verbindungstest_RTF_Anzeige_GPS, Nothing)
            _Verbindungstest_RTF_Anzeige_GPS.cmdOK.Enabled = False 'erst bei Abbruch durch Service-Thread freigegeben!
            _Verbindungstest_RTF_OverlayForm_GPS.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            _Verbindungstest_RTF_OverlayForm_GPS.Controls.Add(_Verbindungstest_RTF_Anzeige_GPS)
            _Verbindungstest_RTF_OverlayForm_GPS.Show()
            Application.DoEvents()
        End Sub

        ''' <summary>
        ''' 'Einschub' aus: GPS_Messung
        ''' </summary>
        Public Shared Sub Log_Verbindungstest_GPS(ByVal Text As String, Optional ByVal als_Fehler_markieren As Boolean = False)
            ' Does nothing when Init_Verbindungstest_GPS has not run or the viewer has already
            ' been released.
            If _Verbindungstest_RTF_Anzeige_GPS IsNot Nothing Then
                If _Verbindungstest_RTF_Anzeige_GPS.InvokeRequired Then
                    'Aufruf aus anderem Thread heraus
                    _Verbindungstest_RTF_Anzeige_GPS.Invoke(Sub() Log_Verbindungstest_GPS(Text, als_Fehler_markieren))
                Else
                    ' Line breaks are stripped so that each entry becomes a single timestamped
                    ' line, for example "14:03:12: text".
                    Text = Text.Replace(vbCr, "").Replace(vbLf, "")
                    _Verbindungstest_RTF_Anzeige_GPS.Zeige_freien_Text_APPEND(Now.ToString("HH:mm:ss") & ": " & Text & Environment.NewLine, als_Fehler_markieren)
                    If als_Fehler_markieren Then
                        'Kurz warten, damit es im Log zum Vorschein kommt
                        Application.DoEvents()
                        ' Error entries pump messages and then pause 2.5 seconds, so the marked
                        ' line is drawn and can be seen before the test continues.
                        System.Threading.Thread.Sleep(2500)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' 'Einschub' aus: GPS_Messung
        ''' </summary>
        Public Shared Sub Log_Verbindungstest_anzeigen_GPS()
            ' Appends a block to GPS_Verbindungstest.txt in the program folder: an empty line, a
            ' START line with the antenna type, the collected connection entries, then ENDE.
            Dim LogDatei As String = Path.Combine(ProgrammPfad, "GPS_Verbindungstest.txt")
            Logdatei_Ausgabe(LogDatei, "", eLogdatei_Datumsausgabe.keine)
            Logdatei_Ausgabe(LogDatei, "---START (" & GNSS_Antenne_Basis.Bezeichnung_zu_Antennentyp(GPS_Antenne.Antennentyp) & ")", eLogdatei_Datumsausgabe.keine)
            Logdatei_Ausgabe(LogDatei, GPS_Antenne.Log_Verbindung.Logeinträge, eLogdatei_Datumsausgabe.keine)
            Logdatei_Ausgabe(LogDatei, "---ENDE", eLogdatei_Datumsausgabe.keine)
            Cursor_Default()
            If _Verbindungstest_RTF_Anzeige_GPS IsNot Nothing Then
                ' Enabling OK allows both the viewer's own cancel and the Escape handler to end
                ' the wait loop below.
                _Verbindungstest_RTF_Anzeige_GPS.cmdOK.Enabled = True
                Do Until _Verbindungstest_RTF_Anzeige_GPS.ist_Abgebrochen OrElse _Verbindungstest_RTF_OverlayForm_GPS_abgebrochen
                    System.Threading.Thread.Sleep(50)
                    Application.DoEvents()
                Loop
                _Verbindungstest_RTF_Anzeige_GPS.Hide()
                _Verbindungstest_RTF_Anzeige_GPS.Dispose()
                _Verbindungstest_RTF_OverlayForm_GPS.Close()
                _Verbindungstest_RTF_OverlayForm_GPS.Dispose()
            End If
            ' Clearing the field makes later Log_Verbindungstest_GPS calls no-ops until
            ' Init_Verbindungstest_GPS runs again.
            _Verbindungstest_RTF_Anzeige_GPS = Nothing
        End Sub
#End Region

    End Class

    Partial Public NotInheritable Class Tachymeter

    End Class

End Class
