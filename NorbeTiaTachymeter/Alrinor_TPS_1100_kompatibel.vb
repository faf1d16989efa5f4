' Drives an instrument of the 1100-compatible kind over the interface opened by
' SchnittstellenManager_Öffnen. It sends one CR LF terminated text command at a time and reads its
' reply with the 25-second _Timeout_ms. Anfahren turns the instrument to a direction and zenith.
' Messen sets the reflection mode, requests angles with or without distance and cuts the values
' out of fixed character positions. The tilt and laser-plummet methods use a "%R1Q," request
' format and split replies at commas instead, and each method goes no further when the interface
' cannot be opened.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports NorbeTia.Basis

''' <summary>
''' The protected constructor is empty, so type and baud rate come from derived classes or
''' Tachymeter_Basis.
''' </summary>
Public MustInherit Class Alrinor_TPS_1100_kompatibel
    Inherits Tachymeter_Basis

    ''' <summary>
    ''' Receive timeout for every reply read here; sends always pass 5000 ms.
    ''' </summary>
    Private _Timeout_ms As Integer = 25000

    Protected Sub New()
    End Sub

    ''' <summary>
    ''' dStrecke is not used. A zenith of exactly 100.0 is replaced by the instrument's current
    ''' zenith, so only the direction changes; the status message is raised before any command is
    ''' sent.
    ''' </summary>
    Public Overrides Sub Anfahren(ByVal dZenit As Double, ByVal dRichtung As Double, ByVal dStrecke As Double)
        Dim Erfolg As Boolean = True
        If SchnittstellenManager_Öffnen(True) Then

            Statusmeldung(eStatusmeldung.Punkt_anfahren)

            Dim Anwort As String = ""
            Dim Passwort_Antwort As String = ""

            If dZenit = 100.0# Then
                'Alrinor Serie 1100 kann nur lageabhängige Vertikalwinkel empfangen -> Lageabhängigen Zenit mit Zahlenstatik-Befehl anfordern
                Erfolg = SchnittstellenManager_sende_Daten("GET//WI22" & vbCrLf, 5000)
                If Erfolg Then Erfolg = SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
                If InStr(Anwort, "@") = 0 Then
                    If Left(Anwort, 1) = "*" Then
                        'Mit Lageerkennung (nur Aufrichten auf Wahllage L erlaubt!)
                        dZenit = Val(Mid$(Anwort, 9, 16)) / 100000.0#
                    Else
                        dZenit = Val(Mid$(Anwort, 8, 8)) / 100000.0#
                    End If
                Else
                    dZenit = 100.0#
                End If
            End If

            ' PASSWORD goes before the positioning command; its reply and the POSIT reply are read
            ' into Passwort_Antwort and not inspected.
            If Erfolg Then Erfolg = SchnittstellenManager_sende_Daten("PASSWORD" & vbCrLf, 5000)
            If Erfolg Then Erfolg = SchnittstellenManager_empfange_Daten(Passwort_Antwort, 10, _Timeout_ms)

            ' Str writes a period as decimal separator in every culture and a leading space for
            ' non-negative values, which LTrim removes.
            If Erfolg Then Erfolg = SchnittstellenManager_sende_Daten("POSIT/A/" & LTrim(Str(dRichtung)) & "/" & LTrim(Str(dZenit)) & vbCrLf, 5000)
            If Erfolg Then Erfolg = SchnittstellenManager_empfange_Daten(Passwort_Antwort, 10, _Timeout_ms)

        Else
        End If
    End Sub

    ''' <summary>
    ''' On success dRichtung and dZenit are reply values divided by 100000, and dStrecke is the
    ''' distance, or 0 in angle-only modes; a rejected reply shows a message box and returns False.
    ''' </summary>
    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean

        Dim Erfolg As Boolean = True

        If Not SchnittstellenManager_Öffnen(True) Then
            Return False
        Else

            Statusmeldung(eStatusmeldung.Messung_erfolgt)

            Dim Passwort_Antwort As String = ""

            Dim Anwort As String = ""
            Dim Übergabepos1, Übergabepos2, Übergabepos3, Datenlänge As Integer
            Dim VzStreckenFaktor As Double
            Dim Befehl As String

            ' Both standard modes first switch the reflection mode and are then treated as
            ' IR_Standard_F for the query and the parsing below.
            If Messmodus = Parameter.Messmodus.IR_Standard_I OrElse Messmodus = Parameter.Messmodus.RL_Standard_R Then
                If Messmodus = Parameter.Messmodus.IR_Standard_I Then
                    'Reflexionsmodus setzen (160->0):
                    Erfolg = SchnittstellenManager_sende_Daten("SET/161/0" & vbCrLf, 5000)

                    'Null TM-Meßprogramm Index mit Standardkonstante laden (=Meßprogramm "IR_F" mit Standardkonstanten):
                    If Erfolg Then
                        ' A missing, non-numeric or negative prism index skips SET/130, and
                        ' exceptions here are swallowed so the measurement continues. When SET/130
                        ' is sent, the SET/161 reply is read first, so the read after this block
                        ' gets the SET/130 reply; otherwise that read gets the SET/161 reply.
                        Try
                            Dim MeßprogrammIndex_Standard As String = Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.GSI_StandardPrisma)
                            If MeßprogrammIndex_Standard IsNot Nothing AndAlso IsNumeric(MeßprogrammIndex_Standard) Then
                                Dim iMeßprogrammindex_Standard As Integer = CInt(MeßprogrammIndex_Standard)
                                If iMeßprogrammindex_Standard >= 0 Then
                                    Erfolg = SchnittstellenManager_empfange_Daten(Passwort_Antwort, 10, _Timeout_ms)
                                    If Erfolg Then Erfolg = SchnittstellenManager_sende_Daten("SET/130/" & iMeßprogrammindex_Standard.ToString & vbCrLf, 5000)
                                End If
                            End If
                        Catch ex As Exception
                            'Nur nötig, da das Programm auch ohne die Vorgabe von Prismentyp möglich ist.
                            If Debugger.IsAttached Then Debugger.Break()
                        End Try
                    End If

                Else
                    'Reflexionsmodus setzen (160->7):
                    Erfolg = SchnittstellenManager_sende_Daten("SET/161/7" & vbCrLf, 5000)
                End If
                If Erfolg Then Erfolg = SchnittstellenManager_empfange_Daten(Passwort_Antwort, 10, _Timeout_ms)

                ' GeoMax_Zoom_30_35 waits one second after the mode switch before the query.
                If Tachymetertyp = eTachymetertypen.GeoMax_Zoom_30_35 Then System.Threading.Thread.Sleep(1000)
                Messmodus = Parameter.Messmodus.IR_Standard_F
            End If

            'Messmodus Standard -> Koord, Winkel und Strecke abfragen
            'Sonst nur Winkel abfragen  (Für R-L Schenkeldrucksatz, Brechungsindexbestimmung, Höhentransfer...)
            If Messmodus >= Parameter.Messmodus.Winkel_W Then
                ' Modes at or after Winkel_W in enum order ask for WI21 and WI22 only; the others
                ' add M and WI31, which is parsed below as the distance.
                Befehl = "GET//WI21/WI22"
            Else
                Befehl = "GET/M/WI21/WI22/WI31"
            End If
            If Erfolg Then Erfolg = SchnittstellenManager_sende_Daten(Befehl & vbCrLf, 5000)
            If Erfolg Then Erfolg = SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)

            'Meßdaten ausgeben:
            If Erfolg Then Erfolg = SchnittstellenManager_sende_Daten("SET/160/0" & vbCrLf, 5000) 'Auto ausschalten.
            ' This reply goes to the spare variable so that Anwort keeps the measurement reply.
            If Erfolg Then Erfolg = SchnittstellenManager_empfange_Daten(Passwort_Antwort, 10, _Timeout_ms)


            ' Any "@" marks an error: a beep, a message with the raw reply, and False.
            If InStr(Anwort, "@") = 0 Then
            Else
                Beep()
                Erfolg = False
                Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Ermittlung der Messwerte!" & Environment.NewLine _
                                                        & Environment.NewLine & Anwort, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
            End If

            If Erfolg Then
                ' A leading "*" means 17-character fields at 8, 32 and 56, otherwise 9 characters
                ' at 7, 23 and 39; Übergabepos3 = 0 marks a reply without distance.
                If Left(Anwort, 1) = "*" Then
                    If Messmodus >= Parameter.Messmodus.Winkel_W Then
                        'Mit Lageerkennung (nur Aufrichten auf Wahllage L erlaubt!)
                        Übergabepos1 = 8
                        Übergabepos2 = 32
                        Übergabepos3 = 0
                    Else
                        Übergabepos1 = 8
                        Übergabepos2 = 32
                        Übergabepos3 = 56
                    End If
                    Datenlänge = 17
                Else
                    If Messmodus >= Parameter.Messmodus.Winkel_W Then
                        Übergabepos1 = 7
                        Übergabepos2 = 23
                        Übergabepos3 = 0
                    Else
                        Übergabepos1 = 7
                        Übergabepos2 = 23
                        Übergabepos3 = 39
                    End If
                    Datenlänge = 9
                End If

                If Übergabepos3 > 0 Then
                    ' The character before the distance field selects the scale: "6" divides by
                    ' 10000 and anything else by 1000, so the digits 12345 give 1.2345 or 12.345.
                    If Mid$(Anwort, Übergabepos3 - 1, 1) = "6" Then
                        VzStreckenFaktor = 10000.0#
                    Else
                        VzStreckenFaktor = 1000.0#
                    End If

                    dStrecke = Val(Mid$(Anwort, Übergabepos3, Datenlänge)) / VzStreckenFaktor

                    'Fehldmessung enthält nur die Winkel
                    If dStrecke <= 0.0# Then
                        ' A distance of 0 or less shows a message and returns False, but the
                        ' angles below are still written to the ByRef parameters.
                        Beep()
                        Erfolg = False
                        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Ermittlung der Messwerte!" & Environment.NewLine _
                                                    & Environment.NewLine & "Strecke <= 0", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
                    End If
                Else
                    dStrecke = 0.0#
                End If

                dRichtung = Val(Mid$(Anwort, Übergabepos1, Datenlänge)) / 100000.0#
                dZenit = Val(Mid$(Anwort, Übergabepos2, Datenlänge)) / 100000.0#
            Else
                Return False
            End If
        End If

        Return Erfolg
    End Function

    ''' <summary>
    ''' Outputs are reset to 0 once the interface is open, so every later False leaves them at 0.
    ''' The reply needs more than eight comma fields with "0:0" as the third; fields 7 and 8 are
    ''' radians read with the invariant culture and converted by Bogenmaß_zu_Gradmaß.
    ''' </summary>
    Public Overrides Function Neigungssensor_ermittle_Position(ByRef CrossIncline As Double, ByRef LengthIncline As Double) As Boolean
        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return False

        Dim p As Boolean
        Dim Anwort As String = ""
        CrossIncline = 0.0#
        LengthIncline = 0.0#

        p = SchnittstellenManager_sende_Daten(vbLf & "%R1Q,2003:0" & vbCrLf, 5000)
        If p Then p = SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
        If p Then
            Dim werte() As String = Anwort.Split(CChar(","))
            If werte.Length > 8 Then
                If Not werte(2) = "0:0" Then Return False
                CrossIncline = Bogenmaß_zu_Gradmaß(Convert.ToDouble(werte(7), System.Globalization.CultureInfo.InvariantCulture))
                LengthIncline = Bogenmaß_zu_Gradmaß(Convert.ToDouble(werte(8), System.Globalization.CultureInfo.InvariantCulture))
            Else
                Return False
            End If
        End If
        Return p
    End Function

    ''' <summary>
    ''' Returns False when the text from the last comma starts with ",0", or when the reply has no
    ''' comma, since Substring(-1) then throws. That includes an empty reply after a failed send,
    ''' while a reply ending in ",1" gives True.
    ''' </summary>
    Public Overrides Function Laserlot_Status() As Boolean

        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return False

        Dim Anwort As String = ""

        If SchnittstellenManager_sende_Daten(vbLf & "%R1Q,5042:" & vbCrLf, 5000) Then
            SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
        End If

        Try
            If Anwort.Substring(Anwort.LastIndexOf(",")).StartsWith(",0") Then Return False
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Returns -1 when the interface is not open, otherwise Alrinor.RC_bilden applied to the reply,
    ''' which stays empty if sending fails.
    ''' </summary>
    Public Overrides Function Laserlot_An_Aus(Einschalten As Boolean) As Integer

        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return -1

        Dim RC As Integer
        Dim Anwort As String = ""

        If SchnittstellenManager_sende_Daten(vbLf & "%R1Q,5043:" & If(Einschalten, "1", "0") & vbCrLf, 5000) Then
            SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
        End If
        RC = Alrinor.RC_bilden(Anwort)

        Return RC
    End Function

End Class
