' Holds two instrument classes. Alrinor_TPS_1200 sends each command as an LF, "%R1Q,", a number, a
' colon and its arguments, and judges most replies by Alrinor.RC_bilden returning 0. Anfahren
' positions by direction and zenith in radians. Messen selects a measuring program, records prism
' and PPM data in Globale_Objekte and parses angles and distance from the reply. The remaining
' methods switch or query ATR_Anzielhilfe, laser pointer, tracklight, tilt sensor and laser
' plummet, while Alrinor_TPS_TS_extFunk only sets type, baud rate and capability flags on top of
' Alrinor_TPS_TS_kompatibel.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports NorbeTia.Basis

Public Class Alrinor_TPS_1200
    Inherits Alrinor_Basis
    Private _Timeout_ms As Integer = 25000
    ''' <summary>
    ''' Type and baud rate are set after MyBase.New, so they override anything the base constructor
    ''' set.
    ''' </summary>
    Sub New()
        MyBase.New()
        _Tachymetertyp = eTachymetertypen.Alrinor_TPS_1200_Serie
        Baudrate = 19200
    End Sub
    Public Overrides ReadOnly Property unterstützt_Anfahren As Boolean
        Get
            Return True
        End Get
    End Property


#Region "Punkt absteckstation"
    ''' <summary>
    ''' dStrecke is not used. A zenith of exactly 100.0 keeps the current zenith by reading it from
    ''' the instrument; if that send or receive fails, no positioning command follows.
    ''' </summary>
    Public Overrides Sub Anfahren(ByVal dZenit As Double, ByVal dRichtung As Double, ByVal dStrecke As Double)
        Dim Anwort As String = ""
        Dim p As Boolean = True
        Dim zenitWinkel As Double = Math.PI / 2.0#
        If SchnittstellenManager_Öffnen(True) Then

            Statusmeldung(eStatusmeldung.Punkt_anfahren)

            If dZenit = 100.0# Then
                'Alrinor Serie 1200 kann auch lageunabhängige Zenitwinkel empfangen -> Zenit lageunabhängig anfordern
                p = SchnittstellenManager_sende_Daten(vbLf & "%R1Q,2107:" & vbCrLf, 5000) 'Lageunabhängige Zenitwinkel anfordern
                If p Then p = SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
                ' Only with return code 0 does the last comma field, read by Val as radians,
                ' replace the π/2 default; a nonzero code still leads to π/2 being sent.
                If p AndAlso Alrinor.RC_bilden(Anwort) = 0 Then
                    Dim values() As String = Anwort.Split(","c)
                    zenitWinkel = Val(values(values.Length() - 1))
                End If
            Else
                ' Other zeniths are converted with Gradmaß_zu_Bogenmaß. Both angles are then
                ' written by Str with a period as decimal separator, LTrim drops Str's leading
                ' space, and three zero arguments follow.
                zenitWinkel = Gradmaß_zu_Bogenmaß(dZenit)
            End If

            'Richtung und Zenit in Bogenmaß
            If p Then p = SchnittstellenManager_sende_Daten(vbLf & "%R1Q,9027:" & LTrim(Str(Gradmaß_zu_Bogenmaß(dRichtung))) & "," & LTrim(Str(zenitWinkel)) & ",0,0,0" & vbCrLf, 5000)
            If p Then p = SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)

        Else
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns MessungslaufOK, which is True only after a reply with return code 0 was parsed;
    ''' after the interface is open, every failure path shows a message box.
    ''' </summary>
    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean
        Dim p As Boolean
        Dim MessungslaufOK As Boolean = False
        Dim ModusV18 As String = "2"

        If Not SchnittstellenManager_Öffnen(True) Then
            Return False
        End If

        Dim Anwort As String = ""
        Dim ModusV17 As String = "0"

        p = True
        Anwort = ""
        ' ModusV17 is the program sent with 17019: "0" for both standard IR modes, "1" for
        ' IR_Fast_G and "3" for RL_Standard_R. Winkel_W instead sets ModusV18 to "1", which skips
        ' program selection and uses the angle-only request. IR_Standard_I also switches
        ' ATR_Anzielhilfe according to ATR_automatisch_einschalten, and that result is not
        ' checked.
        If Messmodus = Parameter.Messmodus.IR_Standard_F OrElse Messmodus = Parameter.Messmodus.IR_Standard_I Then
            ModusV17 = "0"
            If Messmodus = Parameter.Messmodus.IR_Standard_I Then
                ATR_Anzielhilfe_An_Aus(ATR_automatisch_einschalten)
            End If
        ElseIf Messmodus = Parameter.Messmodus.IR_Fast_G Then
            ModusV17 = "1"
        ElseIf Messmodus = Parameter.Messmodus.Winkel_W Then
            ModusV18 = "1"
        ElseIf Messmodus = Parameter.Messmodus.RL_Standard_R Then
            ModusV17 = "3"
        End If

        'Messmodus einstellen
        Dim GeoComFehlercode As Integer
        Dim Text As String

        ' A failed exchange or a nonzero return code shows a message and skips the measurement,
        ' leaving the result False.
        If ModusV18 = "2" Then
            p = SchnittstellenManager_sende_Daten(vbLf & "%R1Q,17019:" & ModusV17 & vbCrLf, 5000)
            If p Then p = SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
            If p Then
                GeoComFehlercode = Alrinor.RC_bilden(Anwort)
                If GeoComFehlercode <> 0 Then p = False
            Else
                GeoComFehlercode = -1
            End If
            If Not p Then
                Messagebox_mit_Standardbuttons_anzeigen("GEOCOM-Fehler!" & Environment.NewLine & Environment.NewLine & "BAP_SetMeasPrg",
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
            End If
        End If

        If p Then

            MessungslaufOK = False
            Anwort = ""

            ' RL_Standard_R clears the recorded prism, Winkel_W keeps the previous values,
            ' other modes copy the selected prism; with none selected the previous values also
            ' stay. The constant parses culture-independently after a comma becomes a
            ' period.
            Select Case Messmodus
                Case Parameter.Messmodus.Winkel_W
                Case Parameter.Messmodus.RL_Standard_R
                    Globale_Objekte.Tachymeter_letzte_Messung_Prismenname = String.Empty
                    Globale_Objekte.Tachymeter_letzte_Messung_Prismenkonstante = 0.0#
                Case Else
                    Dim Prisma As Parameter.Prisma_aus_XML = gewähltes_Prisma()
                    If Prisma IsNot Nothing Then
                        Globale_Objekte.Tachymeter_letzte_Messung_Prismenname = Prisma.Bezeichnung
                        Globale_Objekte.Tachymeter_letzte_Messung_Prismenkonstante = Convert.ToDouble(Prisma.Additionskonstante.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
                    End If
            End Select
            ' PPM is recorded for every mode, Winkel_W included.
            Globale_Objekte.Tachymeter_letzte_Messung_PPM = PPM()

            Statusmeldung(eStatusmeldung.Messung_erfolgt)

            ' ModusV18 is always "2" in the Else branch, because only Winkel_W sets "1".
            If Messmodus = Parameter.Messmodus.Winkel_W Then
                p = SchnittstellenManager_sende_Daten(vbLf & "%R1Q,2003:1" & vbCrLf, 5000) 'Winkelmessung
            Else
                p = SchnittstellenManager_sende_Daten(vbLf & "%R1Q,17017:" & ModusV18 & vbCrLf, 5000) 'Streckenmessung dVertikalwinkel,dHorizontalwinkel,dEntfernung,dSignalIntensität,iTemperatur
            End If
            If p Then p = SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
            If p Then
                ' Slots 0 to 10 exist and filling starts at 1, so slot 1 becomes dRichtung, 2
                ' dZenit and 3 the distance.
                Dim Antwort_Werte(10) As Double
                Dim zaehler As Integer = 0

                GeoComFehlercode = Alrinor.RC_bilden(Anwort)
                If GeoComFehlercode = 0 Then

                    ' The text after the first colon up to the first comma is skipped. The
                    ' appended comma closes the last value, and each value between two commas goes
                    ' to the next slot via Val, so ":0,1.5708,1.5,12.3456" fills 1.5708, 1.5 and
                    ' 12.3456.
                    Dim Pos_Beginn_MW As Integer = InStr(Anwort, ":")
                    If Pos_Beginn_MW > 0 Then

                        'MW zu getrennten Werten formatieren:
                        Anwort &= ","

                        Dim Pos_akt As Integer = InStr(Pos_Beginn_MW + 1, Anwort, ",")
                        Dim Pos_next As Integer

                        Do While Pos_akt > 0

                            Pos_next = InStr(Pos_akt + 1, Anwort, ",")

                            If Pos_next > 0 Then 'letzer Wert
                                zaehler += 1
                                Antwort_Werte(zaehler) = Val(Mid$(Anwort, Pos_akt + 1, Pos_next - Pos_akt - 1))
                            Else
                                Exit Do
                            End If

                            Pos_akt = Pos_next
                        Loop

                    End If
                    ' Angles are multiplied by 636619, rounded with Int(x + 0.5) and divided by
                    ' 10000, so 1.5708 gives 100.0001. The distance is rounded to three decimals,
                    ' so 12.3456 gives 12.346, and with ModusV18 "1" it is 0.
                    dRichtung = CDbl(Int(Antwort_Werte(1) * 636619 + 0.5) / 10000.0#)
                    dZenit = CDbl(Int(Antwort_Werte(2) * 636619 + 0.5) / 10000.0#)
                    Select Case ModusV18
                        Case "0", "2" : dStrecke = CDbl(Int(Antwort_Werte(3) * 1000 + 0.5) / 1000)
                        Case Else : dStrecke = 0.0#
                    End Select

                    MessungslaufOK = True
                Else
                    ' An unknown code gets the generic heading; the numeric code is always
                    ' appended.
                    Text = Alrinor.Text_zu_Fehlercode(GeoComFehlercode)
                    If Text = "" Then Text = "GEOCOM-Fehler!"
                    Messagebox_mit_Standardbuttons_anzeigen(Text & Environment.NewLine & Environment.NewLine & "MW Übernahme: " & CStr(GeoComFehlercode), MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
                End If
            Else
                Messagebox_mit_Standardbuttons_anzeigen("GEOCOM-Fehler!" & Environment.NewLine & Environment.NewLine & "BAP_MeasDistanceAngle", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
            End If

        End If

        Return MessungslaufOK
    End Function

    ''' <summary>
    ''' Returns -1 when the interface is not open. Otherwise RC starts at 0, so the result equals
    ''' RC_bilden of the reply, which stays empty if sending fails.
    ''' </summary>
    Public Overrides Function ATR_Anzielhilfe_An_Aus(Einschalten As Boolean) As Integer

        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return -1

        Dim RC As Integer
        Dim Anwort As String = ""

        If SchnittstellenManager_sende_Daten(vbLf & "%R1Q,18005:" & If(Einschalten, "1", "0") & vbCrLf, 5000) Then
            SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
        End If
        RC += Alrinor.RC_bilden(Anwort)

        Return RC
    End Function

    ''' <summary>
    ''' True only if the trimmed reply contains ":0,1"; no reply gives False.
    ''' </summary>
    Public Overrides Function ATR_Anzielhilfe_Status() As Boolean

        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return False

        Dim Anwort As String = ""

        If SchnittstellenManager_sende_Daten(vbLf & "%R1Q,18006:" & vbCrLf, 5000) Then
            SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
        End If

        If Anwort.Trim.Contains(":0,1") Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Cached state, set to the requested value on every call that found the interface open,
    ''' whatever the return code. Laserpointer_Status returns it without asking the instrument, and
    ''' it is False until the first switch.
    ''' </summary>
    Private _Laserpointer_Status As Boolean
    Public Overrides Function Laserpointer_An_Aus(Einschalten As Boolean) As Integer

        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return -1

        Dim RC As Integer
        Dim Anwort As String = ""

        If SchnittstellenManager_sende_Daten(vbLf & "%R1Q,1004:" & If(Einschalten, "1", "0") & vbCrLf, 5000) Then
            SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
        End If
        RC += Alrinor.RC_bilden(Anwort)

        _Laserpointer_Status = Einschalten

        Return RC
    End Function

    Public Overrides Function Laserpointer_Status() As Boolean

        Return _Laserpointer_Status

    End Function

    ''' <summary>
    ''' On sends the MID level and off sends OFF, as their numbers 2 and 0. RC_bilden is applied
    ''' even when the receive failed.
    ''' </summary>
    Public Overrides Function Tracklight_An_Aus(Einschalten As Boolean) As Integer

        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return -1

        Dim RC As Integer
        Dim p As Boolean
        Dim Anwort As String = ""

        If Einschalten Then
            p = SchnittstellenManager_sende_Daten(vbLf & "%R1Q,1059:" & CStr(Tracklight_Stati.MID) & vbCrLf, 5000)
        Else
            p = SchnittstellenManager_sende_Daten(vbLf & "%R1Q,1059:" & CStr(Tracklight_Stati.OFF) & vbCrLf, 5000)
        End If
        If p Then p = SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
        RC += Alrinor.RC_bilden(Anwort)

        Return RC

    End Function

    ''' <summary>
    ''' Same rule as Laserlot_Status: a last comma field starting with "0", or no comma at all,
    ''' gives False.
    ''' </summary>
    Public Overrides Function Tracklight_Status() As Boolean

        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return False

        Dim Anwort As String = ""

        If SchnittstellenManager_sende_Daten(vbLf & "%R1Q,1058:" & vbCrLf, 5000) Then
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
    ''' Outputs are reset to 0 once the interface is open, so every later False leaves them at 0.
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
                ' The third comma field must read "0:0"; fields 7 and 8 are radians parsed
                ' culture-independently.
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
    ''' Applies the last-comma rule of Tracklight_Status to the laser-plummet query.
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
    ''' Returns -1 without an open interface, otherwise RC_bilden of the reply.
    ''' </summary>
    Public Overrides Function Laserlot_An_Aus(Einschalten As Boolean) As Integer

        SchnittstellenManager_Öffnen(True)

        If Not Schnittstelle_wurde_geöffnet Then Return -1

        Dim RC As Integer
        Dim Anwort As String = ""

        If SchnittstellenManager_sende_Daten(vbLf & "%R1Q,5043:" & If(Einschalten, "1", "0") & vbCrLf, 5000) Then
            SchnittstellenManager_empfange_Daten(Anwort, 10, _Timeout_ms)
        End If
        RC += Alrinor.RC_bilden(Anwort)

        Return RC
    End Function

    ''' <summary>
    ''' Levels are sent as their integer values; this class uses only OFF and MID.
    ''' </summary>
    Private Enum Tracklight_Stati As Integer
        OFF = 0
        LOW = 1
        MID = 2
        HIGH = 3
    End Enum

End Class

''' <summary>
''' Adds only the type, baud rate 19200 and True for each listed capability; all commands come
''' from Alrinor_TPS_TS_kompatibel.
''' </summary>
Public Class Alrinor_TPS_TS_extFunk : Inherits Alrinor_TPS_TS_kompatibel

    ''' <summary>
    ''' Type and baud rate are assigned after MyBase.new, so they override anything the base
    ''' constructors set.
    ''' </summary>
    Sub New()
        MyBase.new()
        _Tachymetertyp = eTachymetertypen.Alrinor_TPS_TS_extFunk

        Baudrate = 19200
    End Sub

    Public Overrides ReadOnly Property unterstützt_Anfahren As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Telemetrie As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Prisma_einloggen As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Auto_einloggen As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_ATR_Automatik As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Tracklight As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Laserpointer As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Powersearch As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Trackingmodus As Boolean
        Get
            Return True
        End Get
    End Property
End Class
