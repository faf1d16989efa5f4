' Drives a total station over a serial link by sending short text telegrams and parsing the
' replies. Each public method funnels into one private dispatcher, t_Topcon_GTS_GPT_mit_RC, and an
' option code picks what it does. The dispatcher calls itself for sub-steps: measuring can first
' wait for prism lock (option 70), moving to a target first measures the current pointing (option
' 30) and switches the tracklight on (option 81), and the parameter read chains battery,
' addition-constant and tracklight steps. Results come back through ByRef arguments and a Short
' status, where -999 marks an abort. Battery level, addition constant and telescope face are kept
' in shared properties of the nested class, so all instances see the same values.
Imports NorbeTia.Basis

Public Class Topcon_GPT9000_mit_RC
    Inherits Tachymeter_Basis

    ''' <summary>
    ''' Timeout passed to nearly every send and receive call; two receives inside the dispatcher
    ''' pass their own much smaller values instead.
    ''' </summary>
    Private _Timeout_ms As Integer = 5000

#Region "Konstruktor"
    ''' <summary>
    ''' Sets the instrument type and a serial rate of 4800 baud.
    ''' </summary>
    Public Sub New()
        _Tachymetertyp = eTachymetertypen.TOPCON_GPT9000_mit_RC
        Baudrate = 4800
    End Sub

    ''' <summary>
    ''' Reports target positioning as supported; Anfahren below implements it through option 50.
    ''' </summary>
    Public Overrides ReadOnly Property unterstützt_Anfahren As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Telemetry is reported as supported unconditionally.
    ''' </summary>
    Public Overrides ReadOnly Property unterstützt_Telemetrie As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region "Add"
    ''' <summary>
    ''' Runs the option 10 parameter chain, which stores the device's addition constant in
    ''' TOPCON_GTS_GPT_mit_RC.nAdd (0 when the read fails) rather than in the Add argument; the
    ''' chain's status is not checked and True is returned.
    ''' </summary>
    Public Overrides Function Add_Lesen(ByRef Add As String) As Boolean
        t_Topcon_GTS_GPT_mit_RC(Typ:=0, OptionMod:=10, MesMod:=0, hPara:="", ComSN:=0, Strecke:=0, Richtung:=0, Zenit:=0, Add:="", PPM:="")
        Return True
    End Function
    ''' <summary>
    ''' The text travels in hPara to option 91, where Val parses it, it is cut or padded to two
    ''' digits with a sign, and it is sent as a checksummed ZP1 telegram; True is returned whatever
    ''' the device answers.
    ''' </summary>
    Public Overrides Function Add_Schreiben(ByVal Add As String) As Boolean
        t_Topcon_GTS_GPT_mit_RC(Typ:=0, OptionMod:=91, MesMod:=0, hPara:=Add, ComSN:=0, Strecke:=0, Richtung:=0, Zenit:=0, Add:="", PPM:="")
        Return True
    End Function
#End Region

#Region "Lage"
    ''' <summary>
    ''' Umschalten der Fernrohrlage
    ''' </summary>
    Public Overrides Function Lage_wechseln(ByVal Lage_1_2 As Boolean) As Boolean
        ' True selects option 111, False option 110; the dispatcher only reports whether a reply
        ' arrived, and that status is ignored here.
        If Lage_1_2 = True Then
            t_Topcon_GTS_GPT_mit_RC(Typ:=0, OptionMod:=111, MesMod:=0, hPara:="", ComSN:=0, Strecke:=0, Richtung:=0, Zenit:=0, Add:="", PPM:="")
        Else
            t_Topcon_GTS_GPT_mit_RC(Typ:=0, OptionMod:=110, MesMod:=0, hPara:="", ComSN:=0, Strecke:=0, Richtung:=0, Zenit:=0, Add:="", PPM:="")
        End If
        Return True
    End Function
#End Region

#Region "Tracklight"
    ''' <summary>
    ''' Option 81 switches the light on and 80 off; the dispatcher's reply check is discarded, and
    ''' Nothing converts to 0 for the Integer result.
    ''' </summary>
    Public Overrides Function Tracklight_An_Aus(ByVal Einschalten As Boolean) As Integer
        If Einschalten Then
            t_Topcon_GTS_GPT_mit_RC(Typ:=0, OptionMod:=81, MesMod:=0, hPara:="", ComSN:=0, Strecke:=0, Richtung:=0, Zenit:=0, Add:="", PPM:="")
        Else
            t_Topcon_GTS_GPT_mit_RC(Typ:=0, OptionMod:=80, MesMod:=0, hPara:="", ComSN:=0, Strecke:=0, Richtung:=0, Zenit:=0, Add:="", PPM:="")
        End If
        Return Nothing
    End Function
#End Region

#Region "Anfahren"
    Public Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)
        ' The status is posted before the call, so it is shown during the prism wait, the
        ' measurement and the move that option 50 performs.
        Statusmeldung(eStatusmeldung.Punkt_anfahren)
        ' Arguments are positional: Typ and OptionMod both 50, MesMod 0, then the target distance,
        ' direction and zenith in the ByRef slots. Because these are ByVal parameters and
        ' literals, nothing the dispatcher writes back reaches the caller.
        t_Topcon_GTS_GPT_mit_RC(50, 50, 0, "", 0, dStrecke, dRichtung, dZenit, "", "")
    End Sub
#End Region

#Region "Messen"
    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean
        ' This status is posted before the measurement starts, not after it succeeds.
        Statusmeldung(eStatusmeldung.Messung_erfolgt)
        Dim OptionMod As Short
        ' Angle-only mode maps to MesMod 3, the theodolite telegram with no distance. Every other
        ' mode maps to MesMod 4, which also sends an extra start telegram before polling.
        Select Case Messmodus
            Case Tachymeter.Parameter.Messmodus.Winkel_W
                OptionMod = 3
            Case Else
                OptionMod = 4
        End Select
        ' Success means the dispatcher parsed a result telegram and returned 1. A failed interface
        ' open (0), an unparsed reply (0) and an aborted prism wait (-999) all give False. Outputs
        ' are zeroed before parsing only on the paths that reach a result telegram.
        Return t_Topcon_GTS_GPT_mit_RC(Typ:=0, OptionMod:=30, MesMod:=OptionMod, hPara:="", ComSN:=0, Strecke:=dStrecke, Richtung:=dRichtung, Zenit:=dZenit, Add:="", PPM:="") > 0
    End Function
#End Region

#Region "Funktionen"
    ''' <summary>
    ''' OptionMod picks the telegram sequence and MesMod refines option 30. The ByRef hPara,
    ''' Strecke, Richtung and Zenit carry text or measured values in and out. The result is a
    ''' status: usually 1 for success, 0 or -2 for a missing or failed reply, and -999 (res) for an
    ''' abort. Nested calls pass 505 as Typ and reuse the caller's ByRef variables. If the interface
    ''' cannot be opened, nothing is sent.
    ''' </summary>
    Private Function t_Topcon_GTS_GPT_mit_RC(ByVal Typ As Short,
                                       ByVal OptionMod As Short,
                                       ByVal MesMod As Short,
                                       ByRef hPara As String, ByVal ComSN As Short,
                                       ByRef Strecke As Double, ByRef Richtung As Double, ByRef Zenit As Double,
                                       ByRef Add As String, ByRef PPM As String) As Short
        Dim nMD As Short
        Dim i As Boolean
        Dim ant As String = ""
        Dim ant_2 As String = Nothing
        ' Abort sentinel; chained steps compare nested against it to decide whether to continue.
        Dim res As Short = -999
        Dim Ende As Boolean
        Dim nested As Short
        Dim hTStrg As String = Nothing

        ' ****************************************************************************** 
        ' ******** Data transfer mode ************************************************** 
        ' Options:
        '   OptionMod = 10: Set the parameters PPM, Add, MesMod and tracklight
        '   OptionMod = 30: measurement command (meas. modus must be set before with OptionMod=10)
        '   OptionMod = 50: move to PC coordinates (values must be already sent by a whole programme)
        '   OptionMod = 70: wait for prism and lock onto prism after measurement
        '   OptionMod = 80/81: switch tracklight off/on
        '   OptionMod = 90: READ PPM value
        '   OptionMod = 91: SET PPM value
        '   OptionMod = 110/111: switch face
        ' ****************************************************************************** 
        If SchnittstellenManager_Öffnen(True) Then

            ' Terminator appended to every outgoing telegram.
            Dim hCRCR As String = ChrW(3) & vbCrLf  'ETX, carriage return, line feed

            ' Passed as the second argument of most receive calls; option 70 passes 3 instead.
            Dim inkrement As Short = 10
            '********************************************************
            ' Set the parameters PPM, Add, MesMod and tracklight - STEP 1
            '********************************************************
            If OptionMod = 10 Then
                'prepare unit measurement mode

                ' get manual / automatic mode
                nested = t_Topcon_GTS_GPT_mit_RC(505, 70, 0, hPara, ComSN, Strecke, Richtung, Zenit, Add, PPM) ' read cod (Operation code)
                ' Reset first, so a failed battery read leaves -1 rather than an older level.
                TOPCON_GTS_GPT_mit_RC.hBatt = -1
                ' Option 60 returns 1 with a single character in hPara when its reply starts with
                ' "Q", otherwise 0.
                nested = t_Topcon_GTS_GPT_mit_RC(505, 60, 0, hPara, ComSN, Strecke, Richtung, Zenit, Add, PPM)
                If nested = 1 Then
                    'Updating Voltage
                    Dim dVolt As Double = Val(hPara)
                    ' Only values strictly between -1 and 4 are kept, e.g. "3" gives hBatt = 3;
                    ' anything else leaves -1.
                    If dVolt > -1 And dVolt < 4 Then
                        TOPCON_GTS_GPT_mit_RC.hBatt = CInt(dVolt)
                    End If
                End If
                ' read the addition constant
                If nested <> res Then
                    ' Option 60 returns only 1 or 0, so the preceding test never stops the chain
                    ' here. Option 90 puts the three characters after a leading "Q" into hPara,
                    ' e.g. "012" gives nAdd = 12.
                    nested = t_Topcon_GTS_GPT_mit_RC(505, 90, 0, hPara, ComSN, Strecke, Richtung, Zenit, Add, PPM) ' read add
                    'extract add
                    If nested > 0 Then
                        TOPCON_GTS_GPT_mit_RC.nAdd = Val(hPara)
                    Else
                        TOPCON_GTS_GPT_mit_RC.nAdd = 0
                    End If
                    ' activate both faces
                    If TOPCON_GTS_GPT_mit_RC.nLage = 0 And nested <> res Then
                        nested = t_Topcon_GTS_GPT_mit_RC(505, 30, 103, hPara, ComSN, Strecke, Richtung, Zenit, Add, PPM) ' bring back the ppm and add values after a possibile error
                    End If
                    'ppm/add well readed? then switch tracklight
                    If nested <> res Then
                        ' Tracklight off (option 80); its status becomes the result of the whole
                        ' option 10 chain.
                        nested = t_Topcon_GTS_GPT_mit_RC(505, 80, 0, hPara, ComSN, Strecke, Richtung, Zenit, Add, PPM) ' OPTION 80: tracklight off
                    End If
                End If

                '********************************************************
                ' Measurement command - STEP 2
                '********************************************************
            ElseIf OptionMod = 30 Then
                If MesMod <> 3 Then

                    ' With automatic logging, the prism-lock wait of option 70 runs first and its
                    ' code decides what follows; otherwise code 2 is assumed and polling starts at
                    ' once.
                    If Tachymeter_Basis.automatisch_Einloggen Then
                        'verify that distancing automatic mode (cod) is ON
                        nMD = t_Topcon_GTS_GPT_mit_RC(505, 70, 0, hPara, ComSN, Strecke, Richtung, Zenit, Add, PPM) ' read cod (Operation code)
                    Else
                        nMD = 2
                    End If

                    ' A -999 here means the prism wait hit a communication failure; the method
                    ' then returns -999 with the outputs untouched.
                    If nMD <> res Then                           ' is cod ON? (Ja)
                        ' measurement mode 4: distance measurement
                        If MesMod = 4 And nMD = 2 Then ' 2 is automatic mode ON
                            ' Only MesMod 4 sends this start telegram; MesMod 0 from option 50 and
                            ' 103 from option 10 go straight to polling.
                            i = SchnittstellenManager_sende_Daten("ZB24030" & hCRCR, _Timeout_ms)  ' start measurement
                            Funktionen.TastInk(0.5)

                            i = SchnittstellenManager_empfange_Daten(ant_2, inkrement, _Timeout_ms)
                            nested = If(i, 1, -2)
                        End If

                        '-------------------------------
                        If nMD = 2 Then ' 2 is automatic mode ON
                            nMD = 1
                            Ende = False
                            Dim hZW As New Stopwatch
                            hZW.Start()

                            ' Polls with C10066 until a telegram starting with "Q" arrives. An ACK
                            ' "006" reply is followed by reading the result; a third character "*"
                            ' only beeps and keeps polling; other replies are read again. A failed
                            ' receive sets -2, which does not end the loop; only a "Q" telegram or
                            ' the 40 s limit does.
                            Do
                                i = SchnittstellenManager_sende_Daten("C10066" & hCRCR, _Timeout_ms)  ' startet die Messung
                                i = SchnittstellenManager_empfange_Daten(ant, inkrement, _Timeout_ms)
                                nested = If(i, 1, -2)
                                If nested > 0 AndAlso ant.Contains(ChrW(6) & "006") Then
                                    ' The timeout argument here is far shorter than _Timeout_ms.
                                    i = SchnittstellenManager_empfange_Daten(hTStrg, inkrement, 8)
                                    nested = If(i, 1, -2)
                                    If nested > 0 Then
                                        If Mid(hTStrg, 3, 1) = "*" Then
                                            Beep()
                                        ElseIf Mid(hTStrg, 1, 1) = "Q" Then
                                            Ende = True

                                        End If
                                    End If
                                Else
                                    i = SchnittstellenManager_empfange_Daten(ant, inkrement, _Timeout_ms)
                                    nested = If(i, 1, -2)
                                End If
                                ' After 40 s the loop is forced to end with the abort sentinel,
                                ' which also blocks the parsing below.
                                If hZW.ElapsedMilliseconds > 40000 Then
                                    nested = res
                                End If

                            Loop Until Ende = True Or nested = res

                            ' Extract results from measurement telegram
                            Strecke = 0 : Richtung = 0 : Zenit = 0 : nMD = 0
                            ' The layout check needs "m" at position 12 and "g" at position 30.
                            ' For example, characters 2–11 "0000123456" give Strecke 12.3456,
                            ' characters 13–20 "01234567" give Richtung 123.4567, and characters
                            ' 21–29 "009876543" give Zenit 98.76543.
                            If Left(hTStrg, 1) = "Q" _
                                  And nested <> res _
                                  And Mid(hTStrg, 12, 1) = "m" _
                                  And Mid(hTStrg, 30, 1) = "g" _
                                Then
                                Strecke = Val(Mid(hTStrg, 2, 10)) / 10000
                                Richtung = Val(Mid(hTStrg, 13, 8)) / 10000
                                Zenit = Val(Mid(hTStrg, 21, 9)) / 100000

                                ' Character 56 sets the shared face: "1" gives 2, anything else
                                ' gives 1.
                                If Mid(hTStrg, 56, 1) = "1" Then
                                    TOPCON_GTS_GPT_mit_RC.nLage = 2 ' Left face

                                Else
                                    TOPCON_GTS_GPT_mit_RC.nLage = 1 ' Right face

                                End If
                                nMD = 1
                            End If
                        Else
                            ' A lock code other than 2, such as the last code after a 60 s wait
                            ' timeout, gives 0, so Messen reports failure with the outputs
                            ' unchanged.
                            nMD = 0
                        End If
                    End If
                ElseIf MesMod = 3 Then

                    ' F4 measurement theodolite mode

                    If MesMod = 3 Then
                        nMD = 1
                    End If

                    ' The first reply is the acknowledgement; the second, read into ant_2, carries
                    ' the angle telegram.
                    i = SchnittstellenManager_sende_Daten("C30064" & hCRCR, _Timeout_ms)  ' F4 measurement theodolite
                    nested = If(i, 1, -2)
                    Funktionen.TastInk(0.1)
                    If nested > 0 Then
                        i = SchnittstellenManager_empfange_Daten(ant, inkrement, _Timeout_ms)
                    End If
                    ' If the send failed, i is still False here, so the status stays -2 and no
                    ' receive is attempted.
                    nested = If(i, 1, -2)
                    Funktionen.TastInk(0.1)
                    If nested > 0 Then
                        i = SchnittstellenManager_empfange_Daten(ant_2, inkrement, _Timeout_ms)
                    End If


                    nested = If(i, 1, -2)

                    ' Extract results from measurement telegram
                    Strecke = 0 : Richtung = 0 : Zenit = 0 : nMD = 0
                    ' This angle layout differs from the distance telegram: "g" at position 25,
                    ' Zenit from characters 2–9 divided by 100000, Richtung from characters 10–18
                    ' divided by 10000, and character 28 for the face. Strecke stays 0.
                    If Left(ant_2, 1) = "Q" _
                                  And nested > 0 _
                                  And Mid(ant_2, 25, 1) = "g" _
                                Then
                        Zenit = Val(Mid(ant_2, 2, 8)) / 100000
                        Richtung = Val(Mid(ant_2, 10, 9)) / 10000

                        If Mid(ant_2, 28, 1) = "1" Then
                            TOPCON_GTS_GPT_mit_RC.nLage = 2 ' Left face
                        Else
                            TOPCON_GTS_GPT_mit_RC.nLage = 1 ' Right face

                        End If
                        nMD = 1
                    End If
                End If
                ' Option 30 returns 1 for a parsed telegram, 0 if nothing could be parsed, and
                ' -999 if the prism wait aborted.
                nested = nMD

                '********************************************************
                ' Move to PC coordinates - STEP 3
                '********************************************************
            ElseIf OptionMod = 50 Then

                ' verify that distancing automatic mode (cod) is ON
                nested = t_Topcon_GTS_GPT_mit_RC(505, 70, 0, hPara, ComSN, Strecke, Richtung, Zenit, Add, PPM) ' read cod (Operation code)

                ' The move goes ahead unless the prism wait returned -999; any other lock code
                ' lets it continue.
                If nested <> res Then

                    ' Extract the old Azimuth and face
                    Dim dLI As Double
                    Dim dBS As Double
                    ' Measures the current pointing with the caller's MesMod: dLI receives the
                    ' current direction and dBS the current zenith, while the ByRef literals
                    ' absorb the distance.
                    nested = t_Topcon_GTS_GPT_mit_RC(0, 30, MesMod, "", 0, 0, dLI, dBS, "", "") ' last instrument point values

                    If nested > 0 Then

                        ' Both differences are relative angles, in opposite order: direction is
                        ' target minus current, zenith is current minus target.
                        Dim dW As Double = Richtung - dLI  ' angle
                        Dim dV As Double = dBS - Zenit  ' angle
                        'Hz-Winkel
                        Dim sWinkl As String = LTrim(Str(Int((Math.Abs(dW) * 10000) + 0.5)))
                        If sWinkl.Length > 7 Then
                            sWinkl = Left(sWinkl, 7)
                        Else
                            sWinkl = sWinkl.PadLeft(7, "0"c)
                        End If
                        If dW < 0 Then
                            sWinkl = "-" & sWinkl
                        Else
                            sWinkl = "+" & sWinkl
                        End If
                        'Z-Winkl
                        Dim sZenit As String = LTrim(Str(Int((Math.Abs(dV) * 10000) + 0.5)))
                        If sZenit.Length > 7 Then
                            sZenit = Left(sZenit, 7)
                        Else
                            sZenit = sZenit.PadLeft(7, "0"c)
                        End If
                        If dV < 0 Then
                            sZenit = "-" & sZenit
                        Else
                            sZenit = "+" & sZenit
                        End If
                        ' Telegram body: "T10", the zenith field, the direction field, then "g".
                        Dim hTStr As String = "T10" & sZenit & sWinkl & "g"
                        Dim ichar As Short = 0
                        Dim iii As Integer
                        ' The checksum is the XOR of all character codes, appended as three
                        ' digits: Str(1000 + ichar) turns 7 into " 1007", and Right keeps "007".
                        For iii = 1 To hTStr.Length
                            ichar = Asc(Mid(hTStr, iii, 1)) Xor ichar
                        Next
                        Dim hTelegramm As String = hTStr & Right(Str(1000 + ichar), 3)

                        ' Option 81 returns only 1 or -2, so a failed light reply does not stop
                        ' the move telegram.
                        nested = t_Topcon_GTS_GPT_mit_RC(505, 81, 0, hPara, ComSN, Strecke, Richtung, Zenit, Add, PPM) ' tracklight on
                        If nested <> res Then

                            i = SchnittstellenManager_sende_Daten(hTelegramm & hCRCR, _Timeout_ms)
                            Funktionen.TastInk(0.05)
                            ' get feedback from tacheo
                            i = SchnittstellenManager_empfange_Daten(ant, inkrement, _Timeout_ms)
                            ' Only whether a reply arrived is reported; its content is not
                            ' checked.
                            nested = If(i, 1, -2)
                        End If

                    End If

                End If

                '********************************************************
                ' Wait for prism and lock onto prism after measurement - STEP 4
                '********************************************************
            ElseIf OptionMod = 60 Then
                Dim ant_3 As String = ""
                ' Battery query used by option 10: the first reply is read and discarded, and the
                ' second carries the value.
                i = SchnittstellenManager_sende_Daten("C51071" & hCRCR, _Timeout_ms)
                nested = If(i, 1, -2)
                Funktionen.TastInk(0.25)
                ' get feedback from tacheo
                If nested > 0 Then i = SchnittstellenManager_empfange_Daten(ant, inkrement, _Timeout_ms)
                nested = If(i, 1, -2)
                Funktionen.TastInk(0.5)
                If nested > 0 Then i = SchnittstellenManager_empfange_Daten(ant_3, inkrement, _Timeout_ms)
                nested = If(i, 1, -2)

                ' Extract results from telegram
                If Left(ant_3, 1) = "Q" Then
                    ' The one character after "Q" goes to hPara, which option 10 turns into hBatt.
                    hPara = Mid(ant_3, 2, 1)
                    nested = 1
                Else
                    nested = 0
                End If

                '********************************************************
                ' Wait for prism and lock onto prism after measurement - STEP 5. This step performs the loop
                '********************************************************
            ElseIf OptionMod = 70 Then
                ' Makes the search telegram go out only on the first pass that finds no lock.
                Dim i_Lock As Short = 0
                Dim cod As String = ""
                Dim Abbruch As String = ""
                Dim hWatch As New Stopwatch
                ' Starts the 60 s limit. Each pass asks for the operation code with O81, reads two
                ' short replies, and acknowledges with STX ACK "08"; the code comes from
                ' characters 3–4 of the second reply.
                hWatch.Start()

                'Loop check PSearch, cod and stop key (Esc) - max 60 s
                Do ' when prism locked, cod = 2
                    ' read cod (Operation code)
                    i = SchnittstellenManager_sende_Daten(ChrW(2) & "O81" & hCRCR, _Timeout_ms)
                    nested = If(i, 1, -2)

                    ' get feedback from tacheo
                    If nested > 0 Then i = SchnittstellenManager_empfange_Daten(ant, 3, _Timeout_ms)
                    nested = If(i, 1, -2)

                    ' get feedback from tacheo
                    If nested > 0 Then i = SchnittstellenManager_empfange_Daten(cod, 3, _Timeout_ms)
                    nested = If(i, 1, -2)

                    ' reconfirm alarm
                    If nested > 0 Then i = SchnittstellenManager_sende_Daten(ChrW(2) & ChrW(6) & "08" & hCRCR, _Timeout_ms) ' end telegram
                    ' Only a failed send or receive reaches the abort branch below.
                    nested = If(i, 1, -2)

                    ' extract operation code
                    nMD = CShort(Val(Mid(cod, 3, 2)))
                    ' search for prism (simulate pressing torus on tachy)
                    If nested > 0 Then
                        ' Val of an empty field gives 0, so a missing reply never counts as locked
                        ' (2).
                        If nMD <> 2 Then

                            ' Waits 1 s between polls while no lock is reported.
                            Funktionen.TastInk(1)
                            If i_Lock = 0 Then
                                ' Runs once: the status, the search telegram, a reply with a short
                                ' timeout and the acknowledgement, followed by a 3 s pause.
                                Statusmeldung(eStatusmeldung.Prisma_suchen) 'for make screan blink
                                'simulate torus
                                i = SchnittstellenManager_sende_Daten(ChrW(2) & "Kt93" & hCRCR, _Timeout_ms)
                                i = SchnittstellenManager_empfange_Daten(ant, 3, 45)
                                ' clear the stack
                                i = SchnittstellenManager_sende_Daten(ChrW(2) & ChrW(6) & "08" & hCRCR, _Timeout_ms) '  end telegram
                                nested = If(i, 1, -2)
                                i_Lock = 1
                                Funktionen.TastInk(3)
                            End If
                        End If
                    Else
                        ' Any communication failure ends the wait at once with -999.
                        Abbruch = ChrW(27)
                    End If
                    'END loop WHEN SHADED/IN DARK PRISM not reflect
                Loop Until nMD = 2 Or Abbruch = ChrW(27) Or hWatch.ElapsedMilliseconds > 60000

                ' The loop ends on lock (code 2), on abort, or after 60 s; a timeout returns the
                ' last code read rather than -999.
                hWatch.Stop()

                ' return lock status
                If Abbruch = ChrW(27) Then
                    nested = res   ' Prism not found
                Else
                    nested = nMD   ' Lock status (2 = locked)
                End If
                '********************************************************
                ' switch tracklight off / on - STEP 0
                '********************************************************
            ElseIf OptionMod = 80 Or OptionMod = 81 Then
                ' The reply must start with ACK, "006" and ETX to count as success (1); anything
                ' else gives -2.
                If OptionMod = 81 Then
                    i = SchnittstellenManager_sende_Daten("ZD51026" & hCRCR, _Timeout_ms)
                Else
                    i = SchnittstellenManager_sende_Daten("ZD50027" & hCRCR, _Timeout_ms)
                End If
                nested = If(i, 1, -2)
                Funktionen.TastInk(0.1)
                ' get feedback from tacheo
                If nested > 0 Then i = SchnittstellenManager_empfange_Daten(ant, inkrement, _Timeout_ms)
                nested = If(i, 1, -2)

                If Left(ant, 5) = ChrW(6) & "006" & ChrW(3) Then
                    ' the operation was OK
                    nested = 1
                Else
                    nested = -2
                End If

                '********************************************************
                ' READ PPM value
                '********************************************************
            ElseIf OptionMod = 90 Then
                ' The first reply is discarded; the three characters after a leading "Q" in the
                ' second reply go into hPara with result 1, otherwise the result is 0.
                Dim ant_4 As String = ""

                ' activate PPM / ADD mode
                i = SchnittstellenManager_sende_Daten("ZP2056" & hCRCR, _Timeout_ms)
                nested = If(i, 1, -2)
                Funktionen.TastInk(0.1)
                ' get feedback from tacheo
                If nested > 0 Then i = SchnittstellenManager_empfange_Daten(ant, inkrement, _Timeout_ms)
                nested = If(i, 1, -2)
                Funktionen.TastInk(0.1)
                If nested > 0 Then i = SchnittstellenManager_empfange_Daten(ant_4, inkrement, _Timeout_ms)
                nested = If(i, 1, -2)

                If Left(ant_4, 1) = "Q" Then
                    hPara = Mid(ant_4, 2, 3)
                    nested = 1
                Else
                    nested = 0
                End If

                '********************************************************
                ' SET PPM value
                '********************************************************
            ElseIf OptionMod = 91 Then

                ' The value is sent as a sign plus a two-digit magnitude: "-5" becomes "5", is
                ' padded to "05", and the body is "ZP1-05"; "123" keeps its last two digits, "23".
                Dim dbPPM As Double = Val(hPara)
                Dim stPPM As String
                ' Telegram preparation
                stPPM = LTrim(Str(Math.Abs(dbPPM)))
                If stPPM.Length > 2 Then
                    stPPM = Right(stPPM, 2)

                ElseIf stPPM.Length < 2 Then
                    stPPM = "0" & stPPM

                End If
                If dbPPM < 0 Then

                    stPPM = "ZP1-" & stPPM

                Else
                    stPPM = "ZP1+" & stPPM
                End If
                Dim dbisc As Double = 0
                Dim iii As Integer
                ' Uses the same XOR checksum as the move telegram, appended as three digits via
                ' Str(1000 + value); CInt converts dbisc back to an integer on each step.
                For iii = 1 To stPPM.Length
                    dbisc = Asc(Mid(stPPM, iii, 1)) Xor CInt(dbisc)

                Next
                Dim Sendstr = stPPM & Right(Str(1000 + dbisc), 3)

                i = SchnittstellenManager_sende_Daten(Sendstr & hCRCR, _Timeout_ms)
                nested = If(i, 1, -2)
                Funktionen.TastInk(0.1)
                ' get feedback from tacheo
                If nested > 0 Then i = SchnittstellenManager_empfange_Daten(ant, inkrement, _Timeout_ms)
                nested = If(i, 1, -2)
                ' Only ACK "006" ETX counts as success (1); any other reply gives 0.
                If Left(ant, 5) = ChrW(6) & "006" & ChrW(3) Then
                    ' the operation was OK
                    nested = 1
                Else
                    nested = 0
                End If

                '********************************************************
                ' switch to face 1 / face 2 - STEP 0
                '********************************************************
            ElseIf OptionMod = 110 Or OptionMod = 111 Then

                If OptionMod = 111 Then
                    ' will be set HZ / V and activated the transfer of the HZ / V telegrams
                    ' (Face I and II)
                    i = SchnittstellenManager_sende_Daten("T200102" & hCRCR, _Timeout_ms)

                Else
                    ' de-activates the transfer of measured angles HZ / V
                    i = SchnittstellenManager_sende_Daten("T201103" & hCRCR, _Timeout_ms)

                End If
                ' The status reflects only whether a reply was received.
                nested = If(i, 1, -2)
                Funktionen.TastInk(0.1)
                ' get feedback from tacheo
                If nested > 0 Then i = SchnittstellenManager_empfange_Daten(ant, inkrement, _Timeout_ms)
                nested = If(i, 1, -2)

            End If

        End If

        ' nested starts at 0, so a failed interface open returns 0.
        Return nested

    End Function
#End Region

#Region "Daten klasss"
    ''' <summary>
    ''' Shared storage filled by the dispatcher and common to all instances. hBatt -1 means no valid
    ''' battery reading, and nLage starts at 1 and holds 1 or 2 after each parsed measurement.
    ''' </summary>
    Public Class TOPCON_GTS_GPT_mit_RC
        Private Shared _Tracklight As Boolean

        Private Shared _hBatt As Integer = -1
        Private Shared _nAdd As Integer = 0
        Private Shared _nPPM As Integer = 0
        Private Shared _nLage As Integer = 1

        Public Shared Property hBatt As Integer
            Get
                Return _hBatt
            End Get
            Set(value As Integer)
                _hBatt = value
            End Set
        End Property
        Public Shared Property nAdd As Integer
            Get
                Return _nAdd
            End Get
            Set(value As Integer)
                _nAdd = value
            End Set
        End Property
        Public Shared Property nPPM As Integer
            Get
                Return _nPPM
            End Get
            Set(value As Integer)
                _nPPM = value
            End Set
        End Property
        Public Shared Property nLage As Integer
            Get
                Return _nLage
            End Get
            Set(value As Integer)
                _nLage = value
            End Set
        End Property
        Public Shared Property Tracklight As Boolean
            Get
                Return _Tracklight
            End Get
            Set(value As Boolean)
                _Tracklight = value
            End Set
        End Property
    End Class
#End Region
End Class
