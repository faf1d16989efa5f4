Imports System.Collections.Generic
Imports System.Globalization
Imports NorbeTia.Basis
Imports NorbeTia.Tachymeter.Parameter

''' <summary>
''' Grundklasse für Alrinor TPS 1100 und kompatible!!!
''' </summary>
Public MustInherit Class Alrinor_Basis
    Inherits Tachymeter_Basis

    ''' <summary>
    ''' 30 s send and receive timeout for the %R1Q requests of this class. PPM uses 5 s instead.
    ''' </summary>
    Private _Timeout_ms As Integer = 30000

#Region "spezielle Prismeneigenschaften"

    ''' <summary>
    ''' Einige Alrinor-Instrumente habe die Möglichkeit, Prismenkonstanten einzugeben (ID = 9 in Prismenliste).
    ''' Die Funktion gibt die Liste der Prismen zurück oder Nothing, wenn keine Prismen verfügbar sind.
    ''' </summary>
    Public Overrides Function Prismenliste() As List(Of Parameter.Prisma_aus_XML)

        ' Asks the instrument for IDs 0 to 12, then asks for type 9 once per name in
        ' Parameter.Prismenliste_aus_XML. Returns Nothing rather than an empty list.
        Dim lokalePrismenliste As New List(Of Parameter.Prisma_aus_XML)

        'Erster Schritt: Prüfung, welche Prismen auf dem Instrument definiert sind. Da das TPS-eigene Prisma ID 0 hat, kann es sein, dass das erste Prisma ohne Vorzeichen beginnt!
        'Es gibt Alrinor-Satel 1000 mit bis zu 11 benutzerdefinierten Prismen!!! Aber fast alle im GSI 2.x-Modus (bis 9 Prismen). Danach ging es nur noch mit RS232!!! Läuft aber hier so oder so nicht!!!
        For iPrisma As Integer = 0 To 12 '0 = TPS-eigener Prismentyp
            ' ID 9 without a name sends nothing, so this loop sends up to 12 requests, each
            ' with its own 30 s timeouts.
            Dim Prisma As Parameter.Prisma_aus_XML = Me.GetPrismDef(iPrisma)
            If Prisma IsNot Nothing Then lokalePrismenliste.Add(Prisma)
        Next

        'Zweiter Schritt: Prüfung, welche benutzerdefinerten Prismen (ID 9) in der XML-Datei hinterlegt sind.
        For Each benutzerdefiniertesPrisma As Parameter.Prisma_aus_XML In Parameter.Prismenliste_aus_XML
            ' A name from the XML list is only added if the instrument reports a constant for
            ' it.
            Dim neuesPrisma As Parameter.Prisma_aus_XML = Me.GetPrismDef(9, benutzerdefiniertesPrisma.Bezeichnung)
            If neuesPrisma IsNot Nothing Then lokalePrismenliste.Add(neuesPrisma)
        Next

        'Es wurden nur Prismen vefügbar gemacht, die eine Additionskonstante haben. Wenn nur 0-Konstanten zur Verfügung stehen, dann überhaupt nichts zur Verfügung stellen!
        If lokalePrismenliste.Count = 0 Then Return Nothing

        Return lokalePrismenliste

    End Function

    ''' <summary>
    ''' IDs other than 9 are read with 17023 and need exactly 6 reply fields: field 3 is the
    ''' constant text, field 4 the label. Any other shape, a non-zero return code or an
    ''' exception gives Nothing.
    ''' </summary>
    Private Function GetPrismDef(Prismentyp As Integer, Optional Prismenbezeichnung As String = "") As Parameter.Prisma_aus_XML

        Try

            If SchnittstellenManager_Öffnen(True) = False Then Return Nothing

            Dim sEmpfang As String = String.Empty
            'Übersicht der TPS-Prismen Tabelle 336: Alrinor TPS1100_GSI_2x_DE.pdf

            If Prismentyp <> 9 Then 'Bei Typ 9 gibt es keine Lademöglichkeit. Aus diesem Grund Prismendefinition aus XML-Datei abfragen
                If SchnittstellenManager_sende_Daten(vbLf + "%R1Q,17023:" & Prismentyp & vbCrLf, _Timeout_ms) = True Then
                    If SchnittstellenManager_empfange_Daten(sEmpfang, 10, _Timeout_ms) = True Then
                        If Alrinor.RC_bilden(sEmpfang) = "0" Then
                            Dim tokens As String() = sEmpfang.Split(","c)
                            If tokens.Length = 6 Then
                                Dim aktivesGewähltesPrisma As New Prisma_aus_XML
                                'Die Bezeichnung ist undefiniert: Alrinor: +000.0 mm, ohne Additionskonstante, GeoMax: 0.0 mm
                                'Über ein die Bezeichnungszuweisung wird festgelegt, ob bei einer Messung die Additionskonstante vom Instrument abgefragt wird
                                aktivesGewähltesPrisma.Additionskonstante = Alrinor.Prismenbezeichnung_übersetzen(tokens(3).Trim().Replace("""", String.Empty).Replace("\xb0", String.Empty).Trim())
                                aktivesGewähltesPrisma.Bezeichnung = tokens(4).Trim()
                                aktivesGewähltesPrisma.ID = Prismentyp

                                If IsNumeric(aktivesGewähltesPrisma.Bezeichnung) = True Then
                                    aktivesGewähltesPrisma.Bezeichnung = Basis.Funktionen.Runden(Convert.ToDouble(aktivesGewähltesPrisma.Bezeichnung, CultureInfo.InvariantCulture), 4)
                                End If

                                ' A prism whose translated constant is empty is left out,
                                ' which is how Prismenliste filters entries.
                                If aktivesGewähltesPrisma.Additionskonstante Is Nothing OrElse aktivesGewähltesPrisma.Additionskonstante.Trim() = String.Empty Then
                                    Return Nothing
                                Else
                                    Return aktivesGewähltesPrisma
                                End If
                            End If
                        End If
                    End If
                End If

            Else
                ' Type 9 can only be queried by name; without one, nothing is sent and Nothing
                ' is returned.
                If Prismenbezeichnung Is Nothing OrElse Prismenbezeichnung.Trim() = String.Empty Then
                    'Ohne Bezeichnung kann keine Additionskonstante abgefragt werden
                Else
                    Dim additionskonstante As Double = Me.GetUserPrismDef_Additionskonstante(Prismenbezeichnung)
                    If additionskonstante <> Double.MinValue Then
                        ' For type 9 the fields are swapped: the name goes into
                        ' Additionskonstante and the rounded constant into Bezeichnung.
                        ' wähle_Prisma sends Additionskonstante as the name.
                        Return New Parameter.Prisma_aus_XML With {
                            .Additionskonstante = Prismenbezeichnung, 'Damit wird festgelegt, dass beim Messen die Additionskonstante vom Gerät abgefragt wird!!!
                            .Bezeichnung = Basis.Funktionen.Runden(additionskonstante, 4),
                            .ID = Prismentyp
                        }
                    End If
                End If
            End If

        Catch ex As Exception
            Basis.Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Abfrage von Prismentyp " & Prismentyp, False)
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Reads the constant of a user prism by name with 17033. Double.MinValue means no value,
    ''' and callers test for exactly that.
    ''' </summary>
    Private Function GetUserPrismDef_Additionskonstante(Prismenbezeichnung As String) As Double

        Try
            If SchnittstellenManager_Öffnen(True) = False Then Return Double.MinValue

            Dim sEmpfang As String = String.Empty
            If SchnittstellenManager_sende_Daten(vbLf + "%R1Q,17033:""" & Prismenbezeichnung & """" & vbCrLf, _Timeout_ms) = True Then
                If SchnittstellenManager_empfange_Daten(sEmpfang, 10, _Timeout_ms) = True Then
                    If Alrinor.RC_bilden(sEmpfang) = "0" Then
                        Dim tokens As String() = sEmpfang.Split(","c)
                        '1151,0,,Additionskonstante, Prismenbez. Name, Typ
                        If tokens.Length = 6 AndAlso IsNumeric(tokens(3)) = True Then
                            ' Parsed with the invariant culture, as in GetPrismDef.
                            Return Convert.ToDouble(tokens(3), CultureInfo.InvariantCulture)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Exceptions are not logged here; the result is Double.MinValue.
            If Debugger.IsAttached Then Debugger.Break()
        End Try

        Return Double.MinValue

    End Function

    ''' <summary>
    ''' 17009 gives the active type in field 3 of a 4-field reply. For type 9, 17031 then gives
    ''' the quoted name in field 4 of 5, which is resolved through GetPrismDef. Any failed step
    ''' returns Nothing.
    ''' </summary>
    Public Overrides Function gewähltes_Prisma() As Parameter.Prisma_aus_XML

        Try
            If SchnittstellenManager_Öffnen(True) = False Then Return Nothing

            'Zweiter Schritt: Aktives Prisma abfragen. Zusammenbauen über eine Abfrage!!!
            If SchnittstellenManager_sende_Daten(vbLf + "%R1Q,17009:" & vbCrLf, _Timeout_ms) = True Then
                Dim sEmpfang As String = String.Empty
                If SchnittstellenManager_empfange_Daten(sEmpfang, 10, _Timeout_ms) = True Then
                    If Alrinor.RC_bilden(sEmpfang) = 0 Then
                        '1151,0,,0,Typ
                        Dim tokens As String() = sEmpfang.Split(","c)
                        If tokens.Length = 4 Then
                            Dim aktivesPrisma As String = tokens(3)
                            If IsNumeric(aktivesPrisma) Then 'Dann ist das Prisma akzeptiert!
                                If CInt(aktivesPrisma) = 9 Then
                                    If SchnittstellenManager_sende_Daten(vbLf + "%R1Q,17031:" & vbCrLf, _Timeout_ms) = True Then
                                        If SchnittstellenManager_empfange_Daten(sEmpfang, 10, _Timeout_ms) = True Then
                                            If Alrinor.RC_bilden(sEmpfang) = 0 Then
                                                '1151,0,,0,Typ
                                                tokens = sEmpfang.Split(","c)
                                                If tokens.Length = 5 Then
                                                    ' Quotes and non-printable characters are removed
                                                    ' because this name is sent as-is in the 17033
                                                    ' query.
                                                    Dim aktiverPrismenname As String = Basis.Funktionen.String_entferne_nicht_druckbare_Zeichen(tokens(4).Replace("""", "").Trim()).Trim()
                                                    Return Me.GetPrismDef(CInt(aktivesPrisma), aktiverPrismenname)
                                                End If
                                            End If
                                        End If
                                    End If
                                Else
                                    Return Me.GetPrismDef(CInt(aktivesPrisma))
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            'Hier angekommen ist irgedwo eine Fehlerbedingung aufgetreten!!!

        Catch ex As Exception
            'Ist denn bei der Abfrage des aktiven Prismas ein Fehler aufgetreten? Kann eigentlich nicht sein.
            Basis.Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Abfrage des aktiven Prismentyps!", False)
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Prisma must not be Nothing, since its ID is read at once. IDs other than 9 are set with
    ''' 17008:ID. Type 9 is set with 17030:9,"name", taking the name from Additionskonstante.
    ''' True only for return code 0.
    ''' </summary>
    Public Overrides Function wähle_Prisma(Prisma As Parameter.Prisma_aus_XML) As Boolean

        If SchnittstellenManager_Öffnen(True) = False Then Return False

        Dim Prismentyp As Integer = Prisma.ID
        Dim bReturn As Boolean
        If Prismentyp <> 9 Then 'Welcher Nummer entspricht welches Prisma? Tabelle 336: TPS1100_GSI_2x_DE.pdf
            bReturn = SchnittstellenManager_sende_Daten(vbLf + "%R1Q,17008:" & Prismentyp & vbCrLf, _Timeout_ms)
            If bReturn = True Then
                Dim sEmpfang As String = String.Empty
                bReturn = SchnittstellenManager_empfange_Daten(sEmpfang, 10, _Timeout_ms)
                If bReturn = True Then
                    If Alrinor.RC_bilden(sEmpfang) = 0 Then
                        Return True
                    End If
                End If
            End If
        Else
            'RC setGPrism,9,2,"Prisma Name äöü°\"
            bReturn = SchnittstellenManager_sende_Daten(vbLf + "%R1Q,17030:9,""" & Prisma.Additionskonstante & """" & vbCrLf, _Timeout_ms)
            If bReturn = True Then
                Dim sEmpfang As String = String.Empty
                bReturn = SchnittstellenManager_empfange_Daten(sEmpfang, 10, _Timeout_ms)
                If bReturn = True Then
                    If Alrinor.RC_bilden(sEmpfang) = 0 Then
                        Return True
                    End If
                End If
            End If
        End If

        Return False

    End Function

    Private _ATR_automatisch_einschalten_initialisiert As Boolean = False
    Private _ATR_automatisch_einschalten As Boolean = True
    Public Overrides Property ATR_automatisch_einschalten As Boolean
        Get

            ' Setting "0" or "1" forces the value and ignores the setter. Anything else asks
            ' the instrument once and caches the answer.
            Select Case Parameter.Spezielle_Einstellung(eSpezielle_Einstellung.ALRINOR_ATR_Modus)
                Case "0"
                    Return False
                Case "1"
                    Return True
                Case Else
                    If Not _ATR_automatisch_einschalten_initialisiert Then
                        _ATR_automatisch_einschalten = ATR_Anzielhilfe_Status()
                        _ATR_automatisch_einschalten_initialisiert = True
                    End If
                    Return _ATR_automatisch_einschalten
            End Select

        End Get
        Set(Value As Boolean)
            _ATR_automatisch_einschalten = Value
            ' Marks the cache as filled so the instrument is not asked again.
            _ATR_automatisch_einschalten_initialisiert = True
        End Set
    End Property

    ''' <summary>
    ''' Reads the scale factor with 2151. For example, "1151,0,,+2.000000e-006" gives 2.0E-6.
    ''' Any failure or a field count other than 4 returns 0.0.
    ''' </summary>
    Public Overrides Function PPM() As Double

        Dim Skalierfaktor As Double = 0.0

        Try

            If SchnittstellenManager_Öffnen(True) = False Then Return 0.0

            If SchnittstellenManager_sende_Daten(vbLf + "%R1Q,2151:" & vbCrLf, 5000) = True Then
                Dim sEmpfang As String = String.Empty
                If SchnittstellenManager_empfange_Daten(sEmpfang, 10, 5000) = True Then
                    Dim tokens As String() = sEmpfang.Split(","c)
                    If tokens.Length = 4 Then
                        'Folgende Dinge sind möglich: 1151,0,,+1.999999e-006<CR><LF> oder einfach nur 1151,0,,+2.000000e-006
                        If tokens(3).Contains(Environment.NewLine) Then
                            Skalierfaktor = Convert.ToDouble(tokens(3).Split(Environment.NewLine)(0), CultureInfo.InvariantCulture)
                        Else
                            Skalierfaktor = Convert.ToDouble(tokens(3), CultureInfo.InvariantCulture)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            If Debugger.IsAttached Then Debugger.Break()
        End Try

        Return Skalierfaktor

    End Function

#End Region

End Class
