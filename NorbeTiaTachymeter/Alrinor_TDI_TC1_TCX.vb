Imports System.Windows.Forms
Imports NorbeTia.Basis

'X = nicht definierte Zahl
Public MustInherit Class Alrinor_TDI_TC1_TCX
    Inherits Tachymeter_Basis

    ''' <summary>
    ''' Shared by the three Alrinor types above; behaviour branches only on _Tachymetertyp. A 25 s
    ''' receive timeout leaves room for a distance measurement.
    ''' </summary>
    Private _Timeout_ms As Integer = 25000

    ''' <summary>
    ''' Sends nothing. The comments below only record instrument replies.
    ''' </summary>
    Public Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)

        'sendet der Computer das Wort "GET/M/WA21", antwortet das Instrument mit der Ablesung einer Einzelmessung nach DIN 18723 im FORMAT 1
        '                          sendet der Computer das Wort "GET/M/WI21" (", antwortet das TPS mit der Ablesung einer Einzelmessung nach DIN 18723 im FORMAT 2
        '                          sendet der Computer das Wort "GET/M/WI31" (", antwortet das TPS mit der Ablesung einer Einzelmessung nach DIN 18723 im FORMAT 3

        'sendet der Computer das Wort "?", antwortet das Instrument mit dem Text "Alrinor"

        'Fehlermeldung: < bedeutet kein Zielpunkt anvisiert
        '               @ bedeutet Hardwarefehler

    End Sub

    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean

        Dim bVerarbeiten As Boolean = True

        If SchnittstellenManager_Öffnen(True) = False Then Return False

        Dim untervollständiger_Befehl, sEmpfang1, sEmpfang2 As String
        Dim Streckenbereich_von, Richtungsbereich_von, Zenitbereich_von As Integer
        untervollständiger_Befehl = ""
        sEmpfang1 = "" : sEmpfang2 = ""

        'TDI möchte in Farbe unterscheiden können, ob eine Messung gestartet wurde (Meldung "Bitte er- oder...") oder ob gestartet werden kann!
        If _Tachymetertyp = eTachymetertypen.Alrinor_TDI Then
            ' TDI sends no request, so the user must start the measurement at the instrument.
            ' The prompt is shown as status text or as a message box, depending on the
            ' setting.
            If Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.Statusmeldungen_ausgeben) = "1" Then
                Basis.Funktionen.StatusMeldung("Bitte ALL-Taste drücken")
            Else
                Messagebox_mit_Standardbuttons_anzeigen("Bitte ALL-Taste drücken", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
            End If

        End If

        Select Case Messmodus

            Case Parameter.Messmodus.aktueller_Modus, Parameter.Messmodus.IR_Standard, Parameter.Messmodus.IR_Präzise, Parameter.Messmodus.IR_Standard_I, Parameter.Messmodus.RL_Standard, Parameter.Messmodus.RL_Präzise 'TDI: semi-synchron, automatisch von der nächsten Funktion abgefragt; keine Funktion; damit direkt auf Anfrage beantworten!!!
                ' For TDI every listed mode becomes aktueller_Modus, so the next Select always
                ' uses the TDI offsets.
                If _Tachymetertyp = eTachymetertypen.Alrinor_TDI Then Messmodus = Parameter.Messmodus.aktueller_Modus 'Sonst kommen Zahlen ohne Vorzeichen!!!

        End Select

        Select Case Messmodus

            Case Parameter.Messmodus.aktueller_Modus, Parameter.Messmodus.IR_Standard, Parameter.Messmodus.IR_Präzise, Parameter.Messmodus.IR_Standard_I, Parameter.Messmodus.RL_Standard, Parameter.Messmodus.RL_Präzise 'TDI: semi-synchron, automatisch von der nächsten Funktion abgefragt; keine Funktion; damit direkt auf Anfrage beantworten!!!
                If _Tachymetertyp = eTachymetertypen.Alrinor_TDI Then
                    ' Offsets are 1-based Mid positions, and 8 characters are read at each.
                    ' For example, "00012345" at the distance offset gives 12.345, and
                    ' "12345678" at an angle offset gives 123.45678.
                    Streckenbereich_von = 56
                    Richtungsbereich_von = 24
                    Zenitbereich_von = 40
                ElseIf _Tachymetertyp = eTachymetertypen.Alrinor_TC1x00 Then 'Im Moment geht es noch nicht mit PDT-TDI eschack => Trotzdem gleichen befehl verwenden!!!
                    untervollständiger_Befehl = "u" 'Ausgabebefehl: Standard
                    Streckenbereich_von = 56 'siehe Datenstruktur
                    Richtungsbereich_von = 24
                    Zenitbereich_von = 40
                Else
                    untervollständiger_Befehl = "GET/M/WI21/WI22/WI31"
                    Streckenbereich_von = 40
                    Richtungsbereich_von = 8
                    Zenitbereich_von = 24
                End If

            Case Else 'TDI: semi-synchron, automatisch von der nächsten Funktion abgefragt; keine Funktion; damit direkt auf Anfrage beantworten!!!
                If _Tachymetertyp = eTachymetertypen.Alrinor_TC1x00 Then
                    untervollständiger_Befehl = "p"
                Else
                    untervollständiger_Befehl = "GET/M/WI21/WI22"
                End If
                ' Angle-only modes use offset 0, which makes the distance 0.
                Streckenbereich_von = 0
                Richtungsbereich_von = 8 'TDI: 7 Bytes; Tpc: 8 Bytes
                Zenitbereich_von = 24

        End Select

        ' Only TC1x00 and TCx00_1x10 send a request. TDI only waits for the reply started at
        ' the instrument.
        If _Tachymetertyp = eTachymetertypen.Alrinor_TC1x00 OrElse _Tachymetertyp = eTachymetertypen.Alrinor_TCx00_1x10 Then bVerarbeiten = SchnittstellenManager_sende_Daten(untervollständiger_Befehl & vbCrLf, 5000)
        If bVerarbeiten = True Then bVerarbeiten = SchnittstellenManager_empfange_Daten(sEmpfang1, 10, _Timeout_ms) 'Timeout Streckenmessung: Wir erhalten immer Strecke auch wenn Strecke nicht angezeigt
        If _Tachymetertyp = eTachymetertypen.Alrinor_TCx00_1x10 Then
            ' TCx00_1x10 follows with SET/160/0 and reads its reply into sEmpfang2, which is
            ' never parsed. The others send "?" without reading a reply.
            If bVerarbeiten = True Then bVerarbeiten = SchnittstellenManager_sende_Daten("SET/160/0" & vbCrLf, 5000)
            If bVerarbeiten = True Then bVerarbeiten = SchnittstellenManager_empfange_Daten(sEmpfang2, 10, _Timeout_ms)
        Else
            If bVerarbeiten = True Then bVerarbeiten = SchnittstellenManager_sende_Daten("?" & vbCrLf, 5000)
        End If
        ' "@" anywhere in the first reply marks a hardware error; the method beeps and returns
        ' False.
        If InStr(sEmpfang1, "@", CompareMethod.Binary) > 0 Then
            Beep()
            bVerarbeiten = False
        End If

        If bVerarbeiten = True Then
            If Streckenbereich_von > 0 Then
                ' Val reads up to the first non-numeric character, so padding after the number
                ' is ignored.
                dStrecke = Val(Mid(sEmpfang1, Streckenbereich_von, 8)) / 1000.0
            Else
                dStrecke = 0.0
            End If
            dRichtung = Val(Mid(sEmpfang1, Richtungsbereich_von, 8)) / 100000.0
            dZenit = Val(Mid(sEmpfang1, Zenitbereich_von, 8)) / 100000.0
            Return True
        Else
            Return False
        End If

    End Function

End Class
