' Controls a family of total stations over a text command interface. It moves the instrument,
' takes angle and distance readings, searches for and locks onto prisms, switches the pointing
' lights and reads tilt, battery and atmospheric values. Each operation opens the interface
' through the base class and sends a command ending in CR LF. It then waits for a reply with a
' timeout and parses that reply either by fixed character positions or by comma-separated fields.
' Prism search and tracking share cancel and running flags with the methods that stop them.
' Tracking runs on a background thread that keeps writing the latest position into fields, which
' the UI thread reads.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Windows.Forms
Imports NorbeTia.Basis

''' <summary>
''' Abstract base for the instrument drivers that use this command set. Failures are shown through
''' Fehlerdialog and reported as a False, -1, 1 or empty result instead of being thrown, except
''' where noted.
''' </summary>
Public MustInherit Class Dortator_DX_kompatibel
    Inherits Tachymeter_Basis

    ''' <summary>
    ''' Set by Messung_abbrechen and by a manually cancelled prism search. Messen clears it on entry
    ''' and checks it before sending, before receiving and again after parsing.
    ''' </summary>
    Private _Messung_abgebrochen As Boolean = False
    ''' <summary>
    ''' The running flag is True only while Prismensuche executes. The cancel flag is polled by the
    ''' Prismensuche_SJ3 wait loop and is cleared at the start of each new search.
    ''' </summary>
    Private _Prismensuche_läuft As Boolean = False : Private _Prismensuche_abbrechen As Boolean = False
    ''' <summary>
    ''' These hold the last requested light states, not values read from the device. Each switching
    ''' method sets its own flag and clears the other, so at most one of the two reads True.
    ''' </summary>
    Private _Laserpointer_Status As Boolean : Private _Tracklight_Status As Boolean

    ''' <summary>
    ''' Sends a move to the given angles and waits for the move to finish. The replies are only
    ''' awaited, not parsed, and a failed step silently skips the steps after it.
    ''' </summary>
    Public Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)
        Try
            ' Verbindung aufbauen
            If Not SchnittstellenManager_Öffnen(True) Then Exit Sub
            Statusmeldung(eStatusmeldung.Punkt_anfahren)

            Dim Daten_senden As Boolean = True
            Dim DatenErhalten As String = "" : Dim DatenErhalten2 As String = "" : Dim DatenErhalten3 As String = ""

            ' Zenitwinkel aufbereiten
            Dim dZenitDortator As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Str(10000000 & Int(dZenit * 10000)), 7)

            ' Um Senkrechte anzufahren, 100 gon mit Zenitwinkel angeben
            If dZenit = 100 Then
                ' Only an exact zenith of 100 takes this path. It sends Chr(0) and, if the reply
                ' has no "E", replaces the zenith string with characters 9 to 15 of that reply,
                ' the same zenith position that Messen parses. A failed receive leaves
                ' Daten_senden False, so no move is sent at all.
                Daten_senden = SchnittstellenManager_sende_Daten(Chr(0) & vbCr & vbLf, 5000)
                If Daten_senden = True Then
                    Daten_senden = SchnittstellenManager_empfange_Daten(DatenErhalten, 10, 2500)
                    ' Falls Senkrechte nicht möglich: Achtung 2° unter Senkrechten anfahren
                    If InStr(DatenErhalten, "E") = 0 Then
                        If Daten_senden = True Then dZenitDortator = Microsoft.VisualBasic.Mid(DatenErhalten, 9, 7)
                    End If
                End If
            End If
            ' The direction is scaled by 10000, offset by 10000000 so the number keeps leading
            ' zeros, and cut to its last 7 characters. For example, 123.4567 gives 1234567, which
            ' becomes 11234567, then "1234567"; 5.5 gives 10055000, then "0055000". The move
            ' command is followed by a 6-character acknowledgement wait and a position wait of up
            ' to 20 s.
            If Daten_senden = True Then
                ' Richtung aufbereiten
                Dim dRichtungDortator As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Str(10000000 + Int(dRichtung * 10000)), 7)

                ' Nullmessung (Bias) starten
                Daten_senden = SchnittstellenManager_sende_Daten("*DHA" & dRichtungDortator & "VA" & dZenitDortator & vbCr & vbLf, 5000)

                ' Eine Bestätigungsmeldung vom Gerät abfragen
                If Daten_senden = True Then Daten_senden = SchnittstellenManager_empfange_Daten(DatenErhalten2, 6, 5000)

                ' Die Position nach Beenden der Bewegung erfragen
                If Daten_senden = True Then Daten_senden = SchnittstellenManager_empfange_Daten(DatenErhalten3, 10, 20000)
            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a reading was received, contains neither "E" nor "!", and lies in
    ''' range. The outputs are zeroed on entry and may still hold the parsed values when False is
    ''' returned.
    ''' </summary>
    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean
        Try
            ' Clears any cancel request left over from a previous measurement, so a cancel only
            ' affects the measurement in progress.
            _Messung_abgebrochen = False : dRichtung = 0 : dStrecke = 0 : dZenit = 0
            ' If the interface cannot be opened, the zeroed outputs stay as they are and no dialog
            ' is shown.
            If Not SchnittstellenManager_Öffnen(True) Then Return False
            Dim Daten_senden As Boolean = True : Dim Antworttext As String = ""
            Statusmeldung(eStatusmeldung.Messung_erfolgt)

            ' Reflektorloses Messen oder automatisches Prisma messen
            Select Case Messmodus
                ' Only these two modes reconfigure the instrument first, and both start with the
                ' "Xa" exchange. Winkel_W and every other mode go straight to the measurement
                ' command.
                Case Parameter.Messmodus.IR_Standard_I, Parameter.Messmodus.RL_Standard_R
                    Daten_senden = SchnittstellenManager_sende_Daten("Xa" & vbCr & vbLf, 5000)
                    If Daten_senden = True Then SchnittstellenManager_empfange_Daten(Antworttext, -1, 2500)

                    ' In infrared mode the prism setting is prepared; in reflectorless mode the
                    ' reflector type is switched with "/C 2".
                    If Messmodus = Parameter.Messmodus.IR_Standard_I Then
                        Infrarotmessung_Prisma_einstellen()
                    ElseIf Messmodus = Parameter.Messmodus.RL_Standard_R Then
                        ' When the instrument reports a lock, "*Q" is sent before the switch to
                        ' reflectorless mode.
                        If Lockstatus() Then If SchnittstellenManager_sende_Daten("*Q" & vbCr & vbLf, 2500) Then SchnittstellenManager_empfange_Daten(Antworttext, 6, 10000)
                        ' Only the receive result on the next line decides whether the measurement
                        ' command is sent; the result of this send is overwritten.
                        Daten_senden = SchnittstellenManager_sende_Daten("/C 2" & vbCr & vbLf, 5000)
                        Daten_senden = SchnittstellenManager_empfange_Daten(Antworttext, -1, 2500)
                    End If
            End Select

            ' Messung starten / Bei reinen Winkelmessung die Distanzmessung beim Messen weglassen
            Dim Messung_Return As String = "" : Dim Messwert As String
            ' Chr(0) is sent for a pure angle measurement and Chr(17) otherwise. The same Chr(17)
            ' request is used by the tracking loop.
            If Messmodus = Parameter.Messmodus.Winkel_W Then
                Messwert = Chr(0)
            Else
                Messwert = Chr(17)
            End If
            ' Both the send and the 30 s receive are skipped once a cancel has arrived. The reply
            ' then stays empty and is handled below.
            If Daten_senden = True AndAlso _Messung_abgebrochen = False Then Daten_senden = SchnittstellenManager_sende_Daten(Messwert & vbCr & vbLf, 5000)
            ' Messungsdaten erfragen
            If Daten_senden = True AndAlso _Messung_abgebrochen = False Then Daten_senden = SchnittstellenManager_empfange_Daten(Messung_Return, 10, 30000)

            ' Werte übertragen
            If Messmodus = Parameter.Messmodus.Winkel_W Then
                dStrecke = 0
            Else
                ' Characters 1 to 8 hold the distance and are divided by 1000, so "00012345" gives
                ' 12.345. Val returns 0 for an empty or non-numeric substring, so no exception is
                ' raised here.
                dStrecke = Val(Microsoft.VisualBasic.Mid(Messung_Return, 1, 8)) / 1000
            End If

            ' Direction comes from characters 17 to 23 and zenith from 9 to 15, each divided by
            ' 10000. For example, "1000000" gives 100. The angles are parsed even in angle-only
            ' mode.
            dRichtung = Val(Microsoft.VisualBasic.Mid(Messung_Return, 17, 7)) / 10000
            dZenit = Val(Microsoft.VisualBasic.Mid(Messung_Return, 9, 7)) / 10000

            ' Despite its name, 1 here means a valid reading. It stays 0, which takes the error
            ' path below, unless every check passes.
            Dim Messungsfehler As Integer = 0
            ' InStr returns 0 when the character is absent, so a reply containing "E" or "!" is
            ' never accepted.
            If InStr(Messung_Return, "E") = 0 AndAlso InStr(Messung_Return, "!") = 0 Then
                ' The valid ranges are 0 to 400 for both angles and 0 up to but not including
                ' 10000 for the distance, and the last exchange must have succeeded.
                If Daten_senden = True AndAlso dRichtung >= 0 AndAlso dRichtung <= 400 AndAlso dZenit >= 0 AndAlso dZenit <= 400 AndAlso dStrecke >= 0 AndAlso dStrecke < 10000 Then Messungsfehler = 1
            End If

            ' Messung doch noch abbrechen
            If _Messung_abgebrochen = True Then
                ' A cancel wins over the result: "*Q" is sent and False is returned without any
                ' dialog, even for a valid reading.
                If SchnittstellenManager_sende_Daten("*Q" & vbCr & vbLf, 5000) Then SchnittstellenManager_empfange_Daten(Antworttext, 6, 5000)
                Return False
            End If

            ' Notfalls Tachymeter abbrechen
            If Messungsfehler = 0 Then
                ' On a failed reading Chr(18) is sent before the message is shown.
                Daten_senden = SchnittstellenManager_sende_Daten(Chr(18) & vbCr & vbLf, 5000)

                ' An empty reply gets the short message; otherwise the first 30 characters of the
                ' reply are shown as the device error code.
                If Messung_Return.Trim = String.Empty Then
                    Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Ermittlung der Messwerte!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
                Else
                    Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Ermittlung der Messwerte!" & Environment.NewLine & Environment.NewLine & _
                                                            "DORTATOR-Fehlercode: " & Environment.NewLine & Left(Messung_Return, 30) & Environment.NewLine & Environment.NewLine & _
                                                            "Mögliche Ursachen:" & Environment.NewLine & "- Prisma nicht gefunden" & Environment.NewLine & "- Neigungswinkel außerhalb der Toleranz" & Environment.NewLine & "- allgemeiner Messfehler", _
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
                End If
                Return False
            End If
            Return True

        Catch ex As Exception
            ' A ThreadAbortException only returns False without a dialog, so aborting a worker
            ' thread does not pop up an error.
            If Not TypeOf ex Is Threading.ThreadAbortException Then Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Only sets the flag; Messen reacts to it at its next check, not immediately.
    ''' </summary>
    Public Overrides Sub Messung_abbrechen()
        _Messung_abgebrochen = True
    End Sub

    ''' <summary>Rückgabewert: Aktuell eingestellter Prismentyp (0=Rundprisma; 1=Miniprisma; 2=reflektorlos). Mit den ByRef-Variablen lassen sich zusätzlich noch die aktuell eingestellte Prismenkonstante und -blende auslesen.</summary>
    ''' <param name="Prismenkonstante">optional - Dient als Rückgabe, um den aktuellen Wert abzurufen.</param>
    ''' <param name="Prismenblende">optional - Dient als Rückgabe, um den aktuellen Wert abzurufen.</param>
    Public Function aktuell_eingestellter_Reflektormodus(Optional ByRef Prismenkonstante As String = "", Optional ByRef Prismenblende As String = "") As String
        Try
            If SchnittstellenManager_Öffnen(True) Then
                Dim DatenAntwort As String = String.Empty
                ' The reply must contain both "PG" and a comma, and parsing starts at "PG" so that
                ' any leading characters are ignored. For example, "PG 0,-30,1" splits into "PG
                ' 0", "-30" and "1" and returns "0".
                If SchnittstellenManager_sende_Daten("*PG" & vbCr & vbLf, 5000) AndAlso _
                    SchnittstellenManager_empfange_Daten(DatenAntwort, 10, 2500) AndAlso _
                    DatenAntwort.Contains("PG") AndAlso DatenAntwort.Contains(",") Then
                    ' Prismentyp auslesen
                    Dim Result As String() = DatenAntwort.Substring(DatenAntwort.IndexOf("PG")).Split(","c)
                    ' With fewer than three fields, or on any failed exchange or exception, the
                    ' empty string is returned and the ByRef outputs keep their values.
                    If Result.Length >= 3 Then
                        Prismenkonstante = Result(1).Trim
                        Prismenblende = Result(2).Trim
                        Return Result(0).Replace("PG", "").Trim
                    End If
                End If
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
        End Try
        Return String.Empty
    End Function
#Region "Prismensuche"
    ''' <summary>
    ''' Queries the aiming aid with "*PA". It returns True when the first comma field of the reply
    ''' does not end in "0".
    ''' </summary>
    Public Overrides Function ATR_Anzielhilfe_Status() As Boolean
        Try
            SchnittstellenManager_Öffnen(True)
            ' The opened state is taken from Schnittstelle_wurde_geöffnet, not from the return
            ' value of the open call.
            If Not Schnittstelle_wurde_geöffnet Then Return False

            Dim sEingang As String = "" : Dim Daten_senden As Boolean = False
            ' Anzielhilfe abfragen
            Daten_senden = SchnittstellenManager_sende_Daten("*PA" & vbCr & vbLf, 5000)
            If Daten_senden = True Then Daten_senden = SchnittstellenManager_empfange_Daten(sEingang, 10, 2500)

            If Daten_senden = True Then
                ' A reply without a comma gives a single element and falls through to False.
                Dim Daten() As String = Split(sEingang, ",")
                If Daten.Length > 1 Then Return Not Daten(0).Trim.EndsWith("0")
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Returns -1 when the interface cannot be opened, 0 once the command was sent, and 1 when
    ''' sending fails or an exception occurs.
    ''' </summary>
    Public Overrides Function ATR_Anzielhilfe_An_Aus(Einschalten As Boolean) As Integer
        Try
            SchnittstellenManager_Öffnen(True)
            If Not Schnittstelle_wurde_geöffnet Then Return -1
            Dim Antwort As String = ""
            'Wenn man Prisma Hz-bereich 0 bis 359.999 gon, Bereich V 175.000 bis 200.000 
            'Wenn man reflector-less 100, 100  (6. und 7. Parameter ist Hz und V-Bereich, Winkel in Altgrad)

            Dim ATR_Bereich_H As Integer = CInt(Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.Prismensuche_Sektor_H))
            Dim ATR_Bereich_V As Integer = CInt(Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.Prismensuche_Sektor_V))


            Dim Befehlstext As String = "*/PA " & If(Einschalten, "1", "0") & ",0," & CStr(ATR_Bereich_H) & ".0000," & CStr(ATR_Bereich_V) & ".0000"
            ' Befehlstext is reused as the receive buffer. The reply is not checked, so 0 follows
            ' from a successful send alone.
            If SchnittstellenManager_sende_Daten(Befehlstext & vbCr & vbLf, 5000) Then SchnittstellenManager_empfange_Daten(Befehlstext, 6, 2500) : Return 0
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
        End Try
        Return 1
    End Function
    ''' <summary>
    ''' Starts an "*SJ3" search and waits up to 60 s for its outcome. The return codes are -1 when
    ''' no interface is open, 0 when the reply contains "OK", 2 when it contains "E", 3 on timeout,
    ''' 4 on manual cancel, and 1 when the start exchange fails or an exception occurs.
    ''' </summary>
    Private Function Prismensuche_SJ3(Optional ByVal Loginparameter As Integer = 0) As Integer
        Try
            SchnittstellenManager_Öffnen(True)
            If Not Schnittstelle_wurde_geöffnet Then Return -1
            ' The fixed 9999 is sent as the third command parameter, and the parameters after it
            ' are left empty.
            Dim ATR_max_winkelabweichung As Integer = 9999
            Dim ATR_Anzielhilfe As String = "0"
            ' The aiming aid flag is "1" only for Dortator_IX_Robotik_mit_RC and never during the
            ' lock step with Loginparameter 1.
            If TypeOf Me Is Dortator_IX_Robotik_mit_RC Then If Loginparameter <> 1 Then ATR_Anzielhilfe = "1"

            ' Loginparameter is the second parameter. Prismensuche calls this first with 0 and
            ' then with 1, and Trackingmodus_deaktivieren calls it with 1.
            Dim Antwort As String = "*SJ3 " & ATR_Anzielhilfe & "," & Loginparameter & "," & ATR_max_winkelabweichung & ",,,,"
            If SchnittstellenManager_sende_Daten(Antwort & vbCr & vbLf, 5000) Then
                If SchnittstellenManager_empfange_Daten(Antwort, 6, 5000) Then
                    ' The 60 s limit is counted from the acknowledgement of the start command, not
                    ' from the send.
                    Dim t As New Stopwatch : t.Start() ' Timer starten
                    ' The flag is raised only for the polling loop below. The Finally block resets
                    ' it, even when the exception is rethrown.
                    SchnittstellenManager_Schnittstelle_bei_Empfangsfehler_geöffnet_lassen = True
                    Try
                        Dim DatenAntwort As String = String.Empty
                        While (t.ElapsedMilliseconds < 60000)
                            Dim DatenErhalten As String = String.Empty
                            ' Partial replies are appended, so an "OK" or "E" split across two 500
                            ' ms reads is still detected. "OK" is tested first on the accumulated
                            ' text.
                            If SchnittstellenManager_empfange_Daten(DatenErhalten, -1, 500) AndAlso DatenErhalten <> String.Empty Then
                                DatenAntwort &= DatenErhalten
                                If DatenAntwort.Contains("OK") Then Return 0 ' Fertig, da innerhalb der Reichweite
                                If DatenAntwort.Contains("E") Then Return 2 ' Fertig, allerdings mit einem Fehler
                            End If
                            ' Pumping the message queue lets UI events run, including one that
                            ' calls Prismensuche_abbrechen and sets the flag checked on the next
                            ' line.
                            Application.DoEvents()
                            If _Prismensuche_abbrechen Then Exit While
                        End While

                        ' After a timeout or a cancel, the running search is stopped with "*Q"
                        ' before the code is returned.
                        If SchnittstellenManager_sende_Daten("*Q" & vbCr & vbLf, 5000) Then SchnittstellenManager_empfange_Daten(Antwort, 6, 5000)
                        ' Wurde der Suchvorgang manuell abgebrochen?
                        If _Prismensuche_abbrechen Then
                            ' A manual cancel also cancels a measurement that started this search.
                            _Messung_abgebrochen = True
                            Return 4
                        Else
                            Return 3
                        End If

                    Catch ex As Exception
                        ' Rethrown to the outer handler, which shows the dialog and returns 1.
                        Throw
                    Finally
                        SchnittstellenManager_Schnittstelle_bei_Empfangsfehler_geöffnet_lassen = False
                    End Try
                End If
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
        End Try
        ' This is reached when the start command or its acknowledgement fails, and after an
        ' exception.
        Return 1
    End Function
    ''' <summary>
    ''' In Abbrechen mode this only sets the cancel flag and returns 0, without touching the
    ''' interface. Every other mode runs the full search.
    ''' </summary>
    Public Overrides Function Prismensuche(Modus As ePrismensucheModus) As Integer
        ' Because cancelling is handled before the running flag is set, a cancel call does not
        ' disturb the state of a search already in progress.
        If Modus = ePrismensucheModus.Abbrechen Then
            _Prismensuche_abbrechen = True
            Return 0
        End If

        ' Clears any earlier cancel so the new search is not stopped at once. The running flag is
        ' cleared again in Finally on every exit path.
        _Prismensuche_abbrechen = False
        _Prismensuche_läuft = True
        Try
            Statusmeldung(eStatusmeldung.Prisma_suchen)

            Dim WinkelabweichungST As String = String.Empty : Dim Fehlercode As String = String.Empty : Dim Reflektortyp As String = String.Empty

            ' Reflektormodus abfragen und gesondert behandeln. Wenn der Tachymeter auf reflektorlos steht, auf Prismenmodus umstellen
            If Not aktuell_eingestellter_Reflektormodus(Fehlercode, Reflektortyp) = "0" Then If SchnittstellenManager_sende_Daten("/C 0" & vbCr & vbLf, 5000) Then Dim DatenErhalten As String = String.Empty : SchnittstellenManager_empfange_Daten(DatenErhalten, -1, 2500)

            ' Die Reihenfolge der Suche darf nicht umgestellt werden
            Dim iResult As Integer = Prismensuche_SJ3(0)
            ' The second search with parameter 1 runs only after the first returned 0 and only
            ' when automatisch_Einloggen is set. Otherwise the first result is returned. A
            ' reflector mode other than "0", including an empty result from a failed query,
            ' switches to "/C 0" first.
            If iResult = 0 AndAlso automatisch_Einloggen Then Return Prismensuche_SJ3(1) Else Return iResult
        Catch
            Throw
        Finally
            _Prismensuche_läuft = False
        End Try
    End Function
    ''' <summary>
    ''' Reads True only while Prismensuche is executing on some thread.
    ''' </summary>
    Public Overrides ReadOnly Property Prismensuche_läuft() As Boolean
        Get
            Return _Prismensuche_läuft
        End Get
    End Property
    Public Overrides Sub Prismensuche_abbrechen()
        _Prismensuche_abbrechen = True
    End Sub
#End Region
    Public Overrides Function Laserpointer_An_Aus(Einschalten As Boolean) As Integer
        Try
            SchnittstellenManager_Öffnen(True)
            If Not Schnittstelle_wurde_geöffnet Then Return -1
            Dim Antwort As String = ""
            ' Tracklight einschalten / Laserpointer ausschalten, Distanzmessmodus auswählen -> Laserpointer einschalten
            Dim Daten_senden As Boolean = SchnittstellenManager_sende_Daten("*/PF 2,1" & vbCr & vbLf, 5000)
            If Daten_senden = True Then Daten_senden = SchnittstellenManager_empfange_Daten(Antwort, 6, 5000)

            ' Laserpointer aus- bzw. einschalten
            Daten_senden = SchnittstellenManager_sende_Daten(If(Einschalten, "*GLON0", "*GLOFF") & vbCr & vbLf, 5000)
            ' The result of the first exchange is overwritten, so only the switch exchange decides
            ' the return value.
            If Daten_senden = True Then Daten_senden = SchnittstellenManager_empfange_Daten(Antwort, 6, 2500)
            ' The cached states are updated even when the exchange failed.
            _Laserpointer_Status = Einschalten
            _Tracklight_Status = False
            If Daten_senden = False Then Return 1 Else Return 0
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!") : Return 1
        End Try
    End Function
    Public Overrides Function Laserpointer_Status() As Boolean
        Return _Laserpointer_Status
    End Function
    Public Overrides Function Tracklight_An_Aus(Einschalten As Boolean) As Integer
        Try
            SchnittstellenManager_Öffnen(True)
            If Not Schnittstelle_wurde_geöffnet Then Return -1

            Dim Antwort As String = ""
            ' Tracklight-Modus auswählen
            Dim Daten_senden As Boolean = SchnittstellenManager_sende_Daten("*/PF 1,3" & vbCr & vbLf, 5000)
            If Daten_senden = True Then Daten_senden = SchnittstellenManager_empfange_Daten(Antwort, 6, 5000)

            ' Tracklight aus- bzw. einschalten
            Daten_senden = SchnittstellenManager_sende_Daten(If(Einschalten, "*GLON0", "*GLOFF") & vbCr & vbLf, 5000)
            If Daten_senden = True Then Daten_senden = SchnittstellenManager_empfange_Daten(Antwort, 6, 2500)
            ' As with the laser pointer, the cached state follows the request, not the device
            ' reply.
            _Tracklight_Status = Einschalten
            _Laserpointer_Status = False
            If Daten_senden = False Then Return 1 Else Return 0
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!") : Return 1
        End Try
    End Function
    Public Overrides Function Tracklight_Status() As Boolean
        Return _Tracklight_Status
    End Function

    ''' <summary>
    ''' Reads the tilt with "Ee" and returns True only when the reply has at least 8 comma fields.
    ''' Exceptions are swallowed without a dialog, and the method then returns False.
    ''' </summary>
    Public Overrides Function Neigungssensor_ermittle_Position(ByRef CrossIncline As Double, ByRef LengthIncline As Double) As Boolean
        Try
            SchnittstellenManager_Öffnen(True)
            If Not Schnittstelle_wurde_geöffnet Then Return False

            Dim antwort As String = ""
            CrossIncline = 0 : LengthIncline = 0
            If SchnittstellenManager_sende_Daten("Ee" & vbCr & vbLf, 5000) Then
                If SchnittstellenManager_empfange_Daten(antwort, 10, 2500) Then
                    Dim antworten As String() = antwort.Split(","c)
                    ' Field 7 (zero-based) is the cross tilt and field 6 the length tilt.
                    If antworten.Length >= 8 Then
                        CrossIncline = Convert.ToDouble(antworten(7).Replace(".", ","))
                        LengthIncline = Convert.ToDouble(antworten(6).Replace(".", ","))
                        ' Both values are returned with their signs inverted relative to the
                        ' device reply.
                        CrossIncline = -CrossIncline
                        LengthIncline = -LengthIncline
                        Return True
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        Return False
    End Function

#Region "Trackingmodus"
    ''' <summary>
    ''' The latest distance, direction and zenith, written by the tracking thread and read by the UI
    ''' thread through the properties below. A distance of 0 is treated as "no position received
    ''' yet".
    ''' </summary>
    Private _Trackingmodus_S As Double = 0 : Private _Trackingmodus_R As Double = 0 : Private _Trackingmodus_Z As Double = 0
    ''' <summary>
    ''' Guards Trackingmodus_deaktivieren so that "*Q" and the re-lock run only once per tracking
    ''' session. It is cleared by the start and stop methods.
    ''' </summary>
    Private _Trackingmodus_deaktiviert As Boolean = False
    ''' <summary>
    ''' This is the loop condition of the tracking thread. Clearing it ends the loop after the
    ''' current request.
    ''' </summary>
    Private _Trackingmodus_aktiv As Boolean = False
    ''' <summary>
    ''' Kept so that Trackingmodus_ausschalten can Join the thread.
    ''' </summary>
    Private _Trackingmodus_Thread As Threading.Thread

    Protected Overridable Sub Infrarotmessung_Prisma_einstellen()
        Try
            ' Prisma-Modus einstellen
            If Not Funktionen.ist_DortaNor() Then
                ' Im Laser-Ziel-Modus muss das auch beachtet werden!
                Dim Reflektoreinstellung As String = String.Empty : Dim Reflektorkonstante As String = String.Empty : Dim Reflektorblende As String = String.Empty
                ' The constant and aperture read back here are not used further.
                Reflektoreinstellung = aktuell_eingestellter_Reflektormodus(Reflektorkonstante, Reflektorblende)

                ' The empty string is what aktuell_eingestellter_Reflektormodus returns when its
                ' query fails.
                If Reflektoreinstellung = String.Empty OrElse Reflektoreinstellung = "2" Then
                    Dim PrismenkonstanteDortator As String = Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.DORTATOR_DX_Standardprisma)
                    Dim DatenErhalten As String = String.Empty
                    If PrismenkonstanteDortator <> String.Empty Then
                        ' Standard-Prismenzielung
                        If SchnittstellenManager_sende_Daten("*/PG " & PrismenkonstanteDortator & vbCr & vbLf, 5000) Then SchnittstellenManager_empfange_Daten(DatenErhalten, -1, 2500)
                    Else
                        ' Prismenzielung mit Tastverzeichnis
                        If SchnittstellenManager_sende_Daten("/C 0" & vbCr & vbLf, 5000) Then SchnittstellenManager_empfange_Daten(DatenErhalten, -1, 2500)
                    End If
                End If

            Else
                ' Bei DortaNor den standard-reflektortyp einstellen
                Dim DatenErhalten As String = String.Empty
                ' Uses the same configured prism setting as the other branch, but applies it after
                ' the reset instead of instead of it.
                If SchnittstellenManager_sende_Daten("/C 0" & vbCr & vbLf, 5000) Then SchnittstellenManager_empfange_Daten(DatenErhalten, -1, 2500)

                Dim PrismenkonstanteDortator As String = Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.DORTATOR_DX_Standardprisma)
                If PrismenkonstanteDortator <> String.Empty Then If SchnittstellenManager_sende_Daten("*/PG " & PrismenkonstanteDortator & vbCr & vbLf, 5000) Then SchnittstellenManager_empfange_Daten(DatenErhalten, -1, 2500)
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
        End Try
    End Sub
    ''' <summary>
    ''' Updated asynchronously by the tracking thread, so consecutive reads of S, R and Z may come
    ''' from different replies.
    ''' </summary>
    Public Overrides ReadOnly Property Trackingmodus_S() As Double
        Get
            Return _Trackingmodus_S
        End Get
    End Property
    Public Overrides ReadOnly Property Trackingmodus_R() As Double
        Get
            Return _Trackingmodus_R
        End Get
    End Property
    Public Overrides ReadOnly Property Trackingmodus_Z() As Double
        Get
            Return _Trackingmodus_Z
        End Get
    End Property

    ''' <summary>
    ''' Returns True straight away when tracking is already active. Otherwise it locks onto a prism
    ''' if needed, starts tracking with "Xe" and "*TBON", and then starts the polling thread. True
    ''' is returned only after that thread has delivered a nonzero distance within 30 s.
    ''' </summary>
    Public Overrides Function Trackingmodus_einschalten() As Boolean
        Try
            ' Bei mehrfachversuch nicht Starten
            If _Trackingmodus_aktiv Then Return True
            ' Zeroing S matters because the wait loop below uses a nonzero S as the sign that the
            ' first position has arrived.
            _Trackingmodus_S = 0 : _Trackingmodus_R = 0 : _Trackingmodus_Z = 0 : _Trackingmodus_deaktiviert = False
            SchnittstellenManager_Öffnen(True)
            If Not Schnittstelle_wurde_geöffnet Then Return False
            Dim Daten_senden As Boolean = True : Dim Antworttext As String = ""

            ' Einloggen
            WarteDialogAnzeigen(Parameter.ParentForm, 1, "Trackingmodus", "Prisma suchen / einloggen...", True, False)
            ' When no lock is reported, a full prism search runs with automatic lock-in forced on,
            ' and the previous setting is restored afterwards.
            If Not Lockstatus() Then
                Dim AltAutomatischEinloggen As Boolean = automatisch_Einloggen
                automatisch_Einloggen = True : Prismensuche(ePrismensucheModus.Standard) : automatisch_Einloggen = AltAutomatischEinloggen
                ' Bei Fehlschlagen das Tracking nicht starten
                If Not Lockstatus() Then WarteDialogSchließen() : Return False
            End If

            ' Tracking einschalten 
            Daten_senden = SchnittstellenManager_sende_Daten("Xe" & vbCr & vbLf, 5000)
            If Daten_senden = True Then Daten_senden = SchnittstellenManager_empfange_Daten(Antworttext, 6, 5000)

            ' The prism setting is applied between "Xe" and "*TBON", the same step Messen runs in
            ' infrared mode.
            Infrarotmessung_Prisma_einstellen()

            ' Trackingmodus einschalten
            Daten_senden = SchnittstellenManager_sende_Daten("*TBON" & vbCr & vbLf, 5000) ' Anstelle von "*ATR 1"
            If Daten_senden = True Then Daten_senden = SchnittstellenManager_empfange_Daten(Antworttext, 6, 30000)
            ' A failed "*TBON" exchange sends "*Q" through Trackingmodus_deaktivieren before False
            ' is returned.
            If Not Daten_senden Then Trackingmodus_deaktivieren() : WarteDialogSchließen() : Return False

            WarteDialogSchließen()
            _Trackingmodus_aktiv = True
            ' The active flag must be set before the thread starts, or the loop in Trackingmodus
            ' would exit immediately. A background thread does not keep the process alive.
            Dim t As New Threading.Thread(AddressOf Trackingmodus) : t.IsBackground = True : _Trackingmodus_Thread = t : t.Start()
            Dim sw As New Stopwatch : sw.Start()
            ' The UI is pumped while waiting. The wait ends after 30 s or when tracking has been
            ' stopped meanwhile.
            While _Trackingmodus_S = 0
                Application.DoEvents() : Threading.Thread.Sleep(50)
                If sw.ElapsedMilliseconds > 30000 OrElse Not _Trackingmodus_aktiv Then Exit While
            End While : sw.Stop()
            ' Without a position, tracking is stopped again, so a reading of exactly 0 m counts as
            ' a failure.
            If _Trackingmodus_S = 0 Then Trackingmodus_ausschalten()
            Return _Trackingmodus_S <> 0
        Catch ex As Exception
            WarteDialogSchließen()
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True when tracking is not active or once the stop has completed.
    ''' </summary>
    Public Overrides Function Trackingmodus_ausschalten() As Boolean
        ' Warten, bis das Tracking komplett gestoppt wurde
        If Not _Trackingmodus_aktiv Then Return True
        ' Clears the flag and waits until the loop has ended and its cleanup has run. The UI is
        ' pumped meanwhile, since the loop's status messages Invoke it; at most 40 s, as its
        ' receive alone may wait 30 s.
        _Trackingmodus_aktiv = False
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While _Trackingmodus_Thread IsNot Nothing AndAlso Not _Trackingmodus_Thread.Join(50) AndAlso sw.ElapsedMilliseconds < 40000
            Application.DoEvents()
        End While
        ' The values are cleared after the thread has finished, so the properties read 0 once
        ' tracking is off and the deactivation guard is ready for the next session.
        _Trackingmodus_S = 0 : _Trackingmodus_R = 0 : _Trackingmodus_Z = 0 : _Trackingmodus_deaktiviert = False
        Return True
    End Function

    ''' <summary>
    ''' Stops tracking with "*Q" and then restores the lock with an "*SJ3" search using parameter 1.
    ''' It runs at the end of the tracking thread and after a failed start.
    ''' </summary>
    Private Sub Trackingmodus_deaktivieren()
        If _Trackingmodus_deaktiviert Then Exit Sub
        ' Captured before "*Q" is sent. A nonzero distance means a position had been received,
        ' which decides whether to lock in again.
        Dim war_eingeloggt As Boolean = _Trackingmodus_S > 0
        SchnittstellenManager_Öffnen(True)
        If Not Schnittstelle_wurde_geöffnet Then Exit Sub
        If SchnittstellenManager_sende_Daten("*Q" & vbCr & vbLf, 5000) Then Dim DatenErhalten As String = String.Empty : SchnittstellenManager_empfange_Daten(DatenErhalten, 6, 5000)
        ' The guard is set only after the interface was opened and "*Q" was attempted, so an
        ' earlier exit lets a later call try again.
        _Trackingmodus_deaktiviert = True
        ' Wenn Prisma eingeloggt war, Einloggen wieder herstellen
        If war_eingeloggt Then Prismensuche_SJ3(1)
    End Sub
    ''' <summary>
    ''' Runs on the background thread. While the active flag is set, it requests a position with
    ''' Chr(17), waits up to 30 s for the reply and stores distance, direction and zenith.
    ''' </summary>
    Private Sub Trackingmodus()
        Dim Daten_senden As Boolean : Dim ErhalteneDaten As String
        Do While _Trackingmodus_aktiv
            ErhalteneDaten = String.Empty
            Try
                ' Position vom Tachymeter abfragen
                Daten_senden = SchnittstellenManager_sende_Daten("" & Chr(17) & vbCr & vbLf, 5000)
                ' The flag is checked again after the send, so a stop request skips the long
                ' receive.
                If Daten_senden = True AndAlso _Trackingmodus_aktiv Then Daten_senden = SchnittstellenManager_empfange_Daten(ErhalteneDaten, 10, 30000) Else Daten_senden = False
                ' Position rausfiltern
                If Daten_senden = True Then
                    ' A reply shorter than 24 characters cannot hold all three fields. It is
                    ' skipped, and the loop condition is tested again.
                    If ErhalteneDaten.Length < 24 Then Continue Do
                    ' These use the same character positions and divisors as Messen. For example,
                    ' "00012345" gives 12.345.
                    _Trackingmodus_S = Val(Microsoft.VisualBasic.Mid(ErhalteneDaten, 1, 8)) / 1000
                    _Trackingmodus_R = Val(Microsoft.VisualBasic.Mid(ErhalteneDaten, 17, 7)) / 10000
                    _Trackingmodus_Z = Val(Microsoft.VisualBasic.Mid(ErhalteneDaten, 9, 7)) / 10000
                End If
            Catch ex As Exception
                ' Exceptions are swallowed so that a single bad exchange does not end tracking.
                If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
            End Try
        Loop
        ' Cleanup runs on this thread after the loop ends. Trackingmodus_ausschalten waits for it
        ' through Join.
        Trackingmodus_deaktivieren()
    End Sub

#End Region
    ''' <summary>
    ''' Sends "Ej" and returns the third comma field of the reply as a number, or -1 on any failure.
    ''' </summary>
    Public Overrides Function Batteriestatus() As Double
        Try
            SchnittstellenManager_Öffnen(True)
            If Not Schnittstelle_wurde_geöffnet Then Return -1

            If SchnittstellenManager_sende_Daten("Ej" & vbCr & vbLf, 5000) Then
                Dim Daten_empfangen As String = String.Empty
                If SchnittstellenManager_empfange_Daten(Daten_empfangen, 13, 2500) Then
                    Dim Daten() As String = Split(Daten_empfangen, ",")
                    ' CDbl uses the current culture, and a non-numeric field raises an exception
                    ' that leads to the dialog and -1.
                    If Daten.Length > 2 Then Return CDbl(Daten(2))
                End If
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
        End Try
        Return -1
    End Function

#Region "Joystick"
    ''' <summary>
    ''' Switches the tracklight and always returns 0, whatever the tracklight call returned.
    ''' </summary>
    Public Overrides Function Joystick_An_Aus(Einschalten As Boolean) As Integer
        Tracklight_An_Aus(Einschalten) : Return 0
    End Function
    ''' <summary>
    ''' Zero in both axes stops the movement with "*R". Otherwise the speeds are scaled by the
    ''' configured factor, clamped and sent as a signed two-digit "*JH…V…" command.
    ''' </summary>
    Public Overrides Function Joystick_Geschwindigkeit_ändern(H As Double, V As Double) As Integer
        Try
            SchnittstellenManager_Öffnen(True)
            If Not Schnittstelle_wurde_geöffnet Then Return -1
            'Wenn Richtung Null
            If H = 0 AndAlso V = 0 Then
                ' The reply to "*R" is read but not checked, and the method returns 0.
                If SchnittstellenManager_sende_Daten("*R" & vbCr & vbLf, 5000) Then Dim DatenErhalten As String = String.Empty : SchnittstellenManager_empfange_Daten(DatenErhalten, 6, 5000)
            Else
                ' Erst bei Verwendung des Joysticks bei Dortator-Geräten
                Dim TastenÄnderung As String = Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.Joystick_Geschwindigkeit_DORTATOR)
                ' A non-numeric or "0" setting falls back to a factor of 1. Math.Floor then drops
                ' any fractional part of the factor.
                If Not IsNumeric(TastenÄnderung) OrElse TastenÄnderung = "0" Then TastenÄnderung = "1"
                ' Joystick-Geschwindigkeit ermitteln / V ändern sich unterschiedlich!
                V *= Math.Floor(CDbl(TastenÄnderung.Replace(".", ",")))
                ' The speed limit is ±16, or ±18 for Dortator_IX_Robotik.
                Dim joy_max As Integer = 16
                ' TypeOf also matches subclasses of Dortator_IX_Robotik, which then get the limit of
                ' 18.
                If TypeOf Me Is Dortator_IX_Robotik Then joy_max = 18
                ' Scaling happens before clamping. For example, V=-10 with factor 2 gives -20,
                ' which is clamped to -16.
                If V > joy_max Then
                    V = joy_max
                ElseIf V < -joy_max Then
                    V = -joy_max
                End If

                H *= Math.Floor(CDbl(TastenÄnderung.Replace(".", ",")))
                If H > joy_max Then
                    H = joy_max
                ElseIf H < -joy_max Then
                    H = -joy_max
                End If

                ' CInt rounds, and PadLeft adds a leading zero below 10. For example, H=7 and
                ' V=-10 with factor 2 give "*JH+14V-16".
                Dim Befehlstext As String = "*JH" & If(H >= 0, "+", "-") & Math.Abs(CInt(H)).ToString.PadLeft(2, "0"c) & "V" & If(V >= 0, "+", "-") & Math.Abs(CInt(V)).ToString.PadLeft(2, "0"c)

                If SchnittstellenManager_sende_Daten(Befehlstext & vbCr & vbLf, 5000) Then Dim DatenErhalten As String = String.Empty : SchnittstellenManager_empfange_Daten(DatenErhalten, 6, 5000)

            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!") : Return 1
        End Try
        Return 0
    End Function
#End Region

    ''' <summary>
    ''' Returns 0 when the atmospheric data cannot be read.
    ''' </summary>
    Public Overrides Function PPM() As Double
        Dim Temp, Luft, dPPM As Double : If GetAtmCorrAndPPM(Temp, Luft, dPPM) Then Return dPPM Else Return 0
    End Function
    ''' <summary>
    ''' The outputs are written only on success; on failure they keep the caller's values.
    ''' </summary>
    Public Overrides Function GetAtmCorr(ByRef Temperatur As Double, ByRef Luftdruck As Double) As Boolean
        Dim Temp, Luft, dPPM As Double
        If GetAtmCorrAndPPM(Temp, Luft, dPPM) Then
            Temperatur = Temp : Luftdruck = Luft
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Sends "Di" and expects at least four comma fields after "Di" is removed: temperature,
    ''' pressure, an unused third field, and the PPM value.
    ''' </summary>
    Private Function GetAtmCorrAndPPM(ByRef Temperatur As Double, ByRef Luftdruck As Double, ByRef PPM As Double) As Boolean
        Try
            SchnittstellenManager_Öffnen(True)
            If Not Schnittstelle_wurde_geöffnet Then Return False
            If SchnittstellenManager_sende_Daten("Di" & vbCr & vbLf, 5000) Then
                Dim DatenErhalten As String = String.Empty
                If SchnittstellenManager_empfange_Daten(DatenErhalten, 10, 2500) Then
                    ' "Di" is removed anywhere in the reply, not only at its start, before
                    ' splitting.
                    DatenErhalten = DatenErhalten.Replace("Di", "").Trim
                    Dim Datensatz() As String = Split(DatenErhalten, ",")
                    ' With fewer than four fields, False is returned and the outputs stay
                    ' unchanged.
                    If Datensatz.Length >= 4 Then
                        Temperatur = CDbl(Datensatz(0).Replace(".", ","))
                        Luftdruck = CDbl(Datensatz(1).Replace(".", ","))
                        PPM = CDbl(Datensatz(3).Replace(".", ","))
                        Return True
                    End If
                End If
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Sends "/Di" with dot decimals and a fixed third value 50. For example, 12.5 and 1013.2 give
    ''' "/Di 12.5,1013.2,50". True follows from a successful send alone; the reply is read but not
    ''' checked.
    ''' </summary>
    Public Overrides Function SetAtmCorr(Temperatur As Double, Luftdruck As Double) As Boolean
        Try
            SchnittstellenManager_Öffnen(True)
            If Not Schnittstelle_wurde_geöffnet Then Return False

            If SchnittstellenManager_sende_Daten("/Di " & Temperatur.ToString.Replace(",", ".") & "," & Luftdruck.ToString.Replace(",", ".") & ",50" & vbCr & vbLf, 5000) Then Dim DatenErhalten As String = String.Empty : SchnittstellenManager_empfange_Daten(DatenErhalten, 6, 2500) : Return True
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Sends "*ST1" and reports a lock only when the first field of the reply is "5". The reply
    ''' must have at least three fields after "ST1" and "*" are removed.
    ''' </summary>
    Public Overrides Function Lockstatus() As Boolean
        Try
            SchnittstellenManager_Öffnen(True)
            If Not Schnittstelle_wurde_geöffnet Then Return False

            ' ST1 Statusabfrage
            Dim LockstatusOK As Boolean
            If SchnittstellenManager_sende_Daten("*ST1" & vbCr & vbLf, 5000) Then
                Dim DatenErhalten As String = String.Empty
                If SchnittstellenManager_empfange_Daten(DatenErhalten, 13, 2500) Then
                    ' "*" is removed anywhere in the reply, not only at its start, before
                    ' splitting on commas.
                    DatenErhalten = DatenErhalten.Replace("ST1", "").Replace("*", "").Trim
                    Dim Datensatz() As String = Split(DatenErhalten, ",")
                    ' With fewer than three fields the result stays False.
                    If Datensatz.Length > 2 Then
                        LockstatusOK = Datensatz(0) = "5"
                    End If
                End If

                ' Statusabfrage zurückstellen
                If SchnittstellenManager_sende_Daten("*ST0" & vbCr & vbLf, 5000) Then SchnittstellenManager_empfange_Daten(DatenErhalten, 6, 5000)
            End If

            ' "*ST0" has already been sent whenever "*ST1" was sent, even if the status reply
            ' could not be read.
            Return LockstatusOK
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verbindung oder im DORTATOR-Datensatz!")
            Return False
        End Try
    End Function

End Class
