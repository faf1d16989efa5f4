' Drives the Dortator Set A/B/C/F instruments over the serial interface. Messen opens the
' interface and, on Set C only, switches the measuring mode with expert commands. It then triggers
' either an angle-only reading (Chr(0)) or a distance measurement (Chr(17)) and cuts distance,
' zenith and direction out of fixed columns of the reply. The _Messung_aktiv flag is shared with
' Messung_abbrechen, which sends the stop code Chr(18) only while a distance measurement is
' running. Anfahren does nothing for these models.
Imports System.Windows.Forms
Imports NorbeTia.Basis

Public MustInherit Class Dortator_Set_ABCF

    Inherits Tachymeter_Basis

    ''' <summary>
    ''' Reply timeout for mode commands and the angle reading; the distance measurement itself waits
    ''' up to 25000 ms.
    ''' </summary>
    Private _Timeout_ms As Integer = 2500
    ''' <summary>
    ''' True only inside the distance measurement block. Messung_abbrechen clears it from outside,
    ''' and Messen then skips its remaining steps and returns False.
    ''' </summary>
    Private _Messung_aktiv As Boolean = False

    ''' <summary>
    ''' Tachymeter anfahren
    ''' </summary>
    Overrides Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)

    End Sub

    ''' <summary>
    ''' Messung durchführen
    ''' </summary>
    Public Overrides Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean
        Dim bit_result As Boolean = True

        ' Fails without any status message when the interface cannot be opened.
        If Not SchnittstellenManager_Öffnen(True) Then
            Return False
        End If

        Statusmeldung(eStatusmeldung.Messung_erfolgt)

        Dim sAntwort As String = ""

        ' For Set AB and Set F, any mode value below 3 is treated as the instrument's current
        ' mode.
        If Messmodus < 3 And (_Tachymetertyp = eTachymetertypen.Dortator_Set_AB Or _Tachymetertyp = eTachymetertypen.Dortator_Set_F) Then
            Messmodus = Parameter.Messmodus.aktueller_Modus
        End If

        ' Only Set C with a mode above 0 gets mode commands. "Xf" is sent first, then "Xa" and "/C
        ' 0" for IR standard, "Xg" for angles, or "Xa" and "/C 2" for reflectorless. Each step
        ' runs only if the previous one succeeded, and any failure returns False before measuring.
        If Messmodus > 0 And _Tachymetertyp = eTachymetertypen.Dortator_Set_C Then
            bit_result = SchnittstellenManager_sende_Daten("Xf" & vbCr & vbLf, 5000) 'Experten-Modus Reflektorloss aktivieren
            If bit_result Then bit_result = SchnittstellenManager_empfange_Daten(sAntwort, , _Timeout_ms)
            TastInk(0.1)

            If Messmodus = Parameter.Messmodus.IR_Standard_I Then
                If bit_result Then bit_result = SchnittstellenManager_sende_Daten("Xa" & vbCr & vbLf, 5000) 'Experten-Modus Standard aktivieren
                If bit_result Then bit_result = SchnittstellenManager_empfange_Daten(sAntwort, , _Timeout_ms)

                If bit_result Then bit_result = SchnittstellenManager_sende_Daten("/C 0" & vbCr & vbLf, 5000) 'Experten-Modus Standard aktivieren
                If bit_result Then bit_result = SchnittstellenManager_empfange_Daten(sAntwort, , _Timeout_ms)
            ElseIf Messmodus = Parameter.Messmodus.Winkel_W Then
                If bit_result Then bit_result = SchnittstellenManager_sende_Daten("Xg" & vbCr & vbLf, 5000) 'Experten-Modus Reflektorloss aktivieren
                If bit_result Then bit_result = SchnittstellenManager_empfange_Daten(sAntwort, , _Timeout_ms)
            ElseIf Messmodus = Parameter.Messmodus.RL_Standard_R Then
                If bit_result Then bit_result = SchnittstellenManager_sende_Daten("Xa" & vbCr & vbLf, 5000) 'Experten-Modus Standard aktivieren
                If bit_result Then bit_result = SchnittstellenManager_empfange_Daten(sAntwort, , _Timeout_ms)

                If bit_result Then bit_result = SchnittstellenManager_sende_Daten("/C 2" & vbCr & vbLf, 5000) 'Experten-Modus Standard aktivieren
                If bit_result Then bit_result = SchnittstellenManager_empfange_Daten(sAntwort, , _Timeout_ms)
            End If

            TastInk(0.1)
            If Not bit_result Then Return False
        End If

        ' For the angle-only reading, the distance is set to 0, zenith is taken from characters
        ' 9-15 and direction from 17-23, each divided by 10000. For example, "1234567" becomes
        ' 123.4567. Any "E" in the reply counts as failure.
        If Messmodus = Parameter.Messmodus.Winkel_W Then

            bit_result = SchnittstellenManager_sende_Daten(Chr(0), 5000)  'Winkel messen
            If bit_result Then bit_result = SchnittstellenManager_empfange_Daten(sAntwort, 10, _Timeout_ms)

            If bit_result AndAlso Not String.IsNullOrEmpty(sAntwort) AndAlso InStr(sAntwort, "E") = 0 Then
                dStrecke = 0
                dRichtung = Val(Mid(sAntwort, 17, 7)) / 10000
                dZenit = Val(Mid(sAntwort, 9, 7)) / 10000
                Return True
            End If
            Return False
        Else

            Dim sBefehl_Messung As String = ""

            ' Set F triggers with a single Chr(17); the other models get it twice.
            If _Tachymetertyp = eTachymetertypen.Dortator_Set_F Then
                sBefehl_Messung = Chr(17)
            Else
                sBefehl_Messung = Chr(17) & Chr(17)
            End If

            Try
                ' Set before sending, so that a cancel during the long wait can send the stop code
                ' and clear it.
                _Messung_aktiv = True

                'Messung durchführen 
                bit_result = SchnittstellenManager_sende_Daten(sBefehl_Messung & vbCr & vbLf, 5000)

                ' The receive result is not assigned to bit_result, so an empty reply is caught
                ' only by the empty-string test below.
                If _Messung_aktiv AndAlso bit_result Then SchnittstellenManager_empfange_Daten(sAntwort, 10, 25000)

                'Messung Beenden
                If _Messung_aktiv AndAlso bit_result Then SchnittstellenManager_sende_Daten(Chr(18) & vbCr & vbLf, 5000)

                ' A cancel during the wait ends here without parsing; Finally resets the flag on
                ' every path.
                If Not _Messung_aktiv Then
                    Return False
                End If
            Catch ex As Exception
                Return False
            Finally
                _Messung_aktiv = False
            End Try

            ' Distance comes from characters 1-8 divided by 1000 (for example "00012345" gives
            ' 12.345); zenith (9-15) and direction (17-23) are divided by 10000.
            If bit_result AndAlso Not String.IsNullOrEmpty(sAntwort) AndAlso Not sAntwort.Contains("E") Then
                'ok
                dStrecke = Val(Mid(sAntwort, 1, 8)) / 1000
                dRichtung = Val(Mid(sAntwort, 17, 7)) / 10000
                dZenit = Val(Mid(sAntwort, 9, 7)) / 10000
                Return True
            Else
                ' An error reply is split at spaces and each token starting with "E" goes on its
                ' own line, so "E101 E102" shows two lines. With no space or no such token, the
                ' whole reply is shown.
                If Not String.IsNullOrEmpty(sAntwort) AndAlso sAntwort.Contains("E") Then
                    'Laut Handbuch Seite 27/28 können im Fehlerfall mehrere Antwortbefehle übermittalt werden
                    Dim sFehler_Beschreibungen As String = String.Empty
                    Try
                        If sAntwort.Contains(" ") Then
                            Dim sFehler As String() = sAntwort.Split(" ")
                            For Each sEintrag In sFehler
                                If sEintrag.StartsWith("E") Then
                                    sFehler_Beschreibungen &= sEintrag & System.Environment.NewLine
                                End If
                            Next
                        End If
                    Catch ex As Exception

                    End Try

                    If String.IsNullOrEmpty(sFehler_Beschreibungen) Then sFehler_Beschreibungen = sAntwort
                    Call Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Ermittlung der Messwerte!" & System.Environment.NewLine & System.Environment.NewLine & sFehler_Beschreibungen, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
                End If

                ' An empty reply or a failed send also ends here, silently.
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Messung stoppen
    ''' </summary>
    Overrides Sub Messung_abbrechen()
        ' Acts only during a running distance measurement on an initialised connection. It sends
        ' the stop code and reads one reply, swallowing exceptions. The flag is cleared in Finally
        ' even after Return.
        If _Messung_aktiv AndAlso SchnittstellenManager_Verbindung_wurde_initialisiert() Then
            Try
                SchnittstellenManager_sende_Daten(Chr(18) & vbCr & vbLf, 5000)
                Dim sAntwort As String = Nothing
                SchnittstellenManager_empfange_Daten(sAntwort, , _Timeout_ms)
                Return
            Catch ex As Exception

            Finally
                _Messung_aktiv = False
            End Try
        End If
    End Sub

End Class
