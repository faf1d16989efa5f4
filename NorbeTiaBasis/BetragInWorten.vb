''' <summary>
''' Spells out an amount as German words followed by the currency, so 1234.5 becomes
''' "eintausendzweihundertvierunddreißig Euro fünfzig Cent". Konvertiere splits off a two-digit cent
''' part and pads the whole-number part to twelve digits. It cuts that string into four three-digit
''' blocks, spells each through BetragInWorten_GetGruppe and adds milliarden, millionen or tausend
''' to the first three. The cents are spelled by a recursive call with the unit switched off.
''' </summary>
Public Class BetragInWorten

    Public Shared Function Konvertiere(ByVal Betrag As Double, Optional ByVal Einheit_anhängen As Boolean = True) As String
        Dim _return_s As String
        Dim Trennstelle As String
        Dim Gruppe As Integer
        Dim Block As String

        'Triggerfunktion
        '===============
        Dim s1(3) As String
        Dim s2(3) As String
        Dim s3(4) As String

        ' Zero returns just "null" with no unit, even when Einheit_anhängen is True.
        If Betrag = 0 Then
            _return_s = "null"
            'Keine Konvertierung
        Else
            ' Nachkommateil speichern und ganzzahligen Betrag bilden
            '=======================================================
            'Sonderfunktionen2 z_Nachkommastellen_abtrennen
            Dim Nachkommateil As Double = Betrag - Int(Betrag)
            Betrag = Int(Betrag)
            ' The fraction is scaled to hundredths and passed to Funktionen.Runden with 0 digits,
            ' so the cent part is handled as a whole number.
            Nachkommateil = Funktionen.Runden(Nachkommateil * 100, 0)
            ' If the scaled fraction comes back as 100, as rounding 99.9 up would give, the cents
            ' carry into the whole amount: 4.999 is then spelled as 5 with no cents.
            If Nachkommateil >= 100 Then
                Betrag += 1
                Nachkommateil = 0
            End If

            ' 1. Aufbereitung
            '================
            s1(1) = "einemilliarde"
            s2(1) = "milliarden"
            s1(2) = "einemillion"
            s2(2) = "millionen"
            s1(3) = "eintausend"
            s2(3) = "tausend"

            ' 2. Abschnitt
            '=============
            ' Betrag von links nach rechts einlesen und auswerten
            ' Trennstellen hinzufügen
            Trennstelle = LTrim(Str(Betrag))
            Trennstelle = New String("0"c, 12 - Len(Trennstelle)) + Trennstelle


            ' 3. Abschnitt
            '=============
            ' Bearbeiten des Textes im Dreierblock
            For Gruppe = 1 To 4
                ' Extrahieren eines Dreierblocks
                '--------------------------------
                Block = Mid(Trennstelle, (Gruppe - 1) * 3 + 1, 3)

                ' Auswerten eines Dreierblocks
                '-----------------------------
                If Block <> "000" Then      ' Block ohne Inhalt überspringen
                    If Gruppe <> 4 Then
                        If Block = "001" Then     ' Prüfen "eins" oder "einhundert?"
                            s3(Gruppe) = s1(Gruppe)
                        Else
                            Dim Wort As String = BetragInWorten_GetGruppe(Block)
                            ' A block ending in 1 spells "...eins", and before a scale word the
                            ' final s is dropped: 201000 gives "zweihundertein" + "tausend". The
                            ' units block keeps it, so 2001 gives "zweitausendeins".
                            If Wort.EndsWith("eins") Then Wort = Wort.Substring(0, Wort.Length - 1)
                            s3(Gruppe) = Wort + s2(Gruppe)
                        End If
                    Else
                        s3(Gruppe) = BetragInWorten_GetGruppe(Block)
                    End If
                End If
            Next Gruppe

            ' 4. Abschnitt
            '=============
            ' Entstandene Zeile abschließend aufbereiten
            _return_s = s3(1) + s3(2) + s3(3) + s3(4)
            ' Only amounts below 1 reach this with nothing spelled, so 0.5 gives "null Euro
            ' fünfzig Cent".
            If _return_s = "" Then _return_s = "null"
            If Nachkommateil > 0 Then
                ' The cent value is a whole number, so the recursion stops after one level and
                ' adds no unit. Whenever there are cents, " Euro" is inserted regardless of
                ' Einheit_anhängen.
                Dim cent As String = Konvertiere(Nachkommateil, False)
                _return_s += " Euro " + cent + " Cent"
            Else
                If Einheit_anhängen Then _return_s += " Euro"
            End If
        End If
        Return _return_s
    End Function

    ''' <summary>
    ''' Spells a three-digit block in German order, with units before tens: "123" gives "einhundert"
    ''' + "dreiund" + "zwanzig". "000" gives an empty string.
    ''' </summary>
    Private Shared Function BetragInWorten_GetGruppe(Gruppe As String) As String
        Dim _return_s As String
        Dim Hunderter As String = String.Empty
        Dim Zehner As String = String.Empty
        Dim Einer As String = String.Empty
        If Val(Mid(Gruppe, 1, 1)) > 0 Then
            ' hundert, keine mehrfachbezeichnung
            '===================================
            If Mid(Gruppe, 1, 1) = "1" Then
                Hunderter = "einhundert"
            Else
                'Funktion z_Choose_String_Counter (Mid(Gruppe, 1, 1) wird mit +1 übergeben
                Hunderter = Choose(Val(Mid(Gruppe, 1, 1)) + 1, "null", "eins", "zwei", "drei", "vier", "fünf", "sechs", "sieben", "acht", "neun").ToString + ("hundert")
            End If
        End If
        ' The values 10 to 19 are single words. Value − 9 maps 10 to the first entry and 19 to the
        ' last.
        If Val(Right(Gruppe, 2)) >= 10 And
            Val(Right(Gruppe, 2)) < 20 Then
            ' 2. Übergangsbereich 10-19
            '==========================
            Einer = Choose(Val(Right(Gruppe, 2)) - 9, "zehn", "elf", "zwölf", "dreizehn", "vierzehn", "fünfzehn", "sechzehn", "siebzehn", "achtzehn", "neunzehn").ToString
        Else
            ' 1. Einer-, Zehnerbereich 0-9, 20-99
            '=====================================
            ' Zehnerbereich
            ' Gruppe, Stelle 2
            If Val(Mid(Gruppe, 2, 1)) > 1 Then
                ' Tens digits 2 to 9 minus 1 give indexes 1 to 8, so 2 selects "zwanzig". A tens
                ' digit of 0 leaves Zehner empty.
                Zehner = Choose(Val(Mid(Gruppe, 2, 1)) - 1, "zwanzig", "dreißig", "vierzig", "fünfzig", "sechzig", "siebzig", "achtzig", "neunzig").ToString
            End If
            If Val(Mid(Gruppe, 3, 1)) > 0 Then
                ' Einerbereich
                ' Gruppe, Stelle 3
                If Zehner = "" Then
                    Einer = Choose(Val(Mid(Gruppe, 3, 1)) + 1, "null", "eins", "zwei", "drei", "vier", "fünf", "sechs", "sieben", "acht", "neun").ToString
                ElseIf Mid(Gruppe, 3, 1) = "1" Then
                    Einer = "einund"
                Else
                    Einer = Choose(Val(Mid(Gruppe, 3, 1)) + 1, "null", "eins", "zwei", "drei", "vier", "fünf", "sechs", "sieben", "acht", "neun").ToString + "und"
                End If
            End If
        End If
        _return_s = Hunderter + Einer + Zehner
        Return _return_s
    End Function

End Class
