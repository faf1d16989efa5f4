''' <summary>
''' Parses one NMEA 0183 sentence into a record object, optionally followed by extension values
''' after the |EXT| marker. The constructor trims the text and splits off the extension. It then
''' splits the rest at commas into Datensatz_Felder, separates the checksum after '*', optionally
''' verifies it, and reads the talker and sentence type from the first field. The whole field array
''' goes to the matching nested class (GSV, GSA, GGA or GGA_Extended, GGQ, RMC, LLQ or GST), so at
''' most one Daten_ field is filled, matching Art. Datensatz_ok becomes True only when every step,
''' including the nested parser, finished without an exception; the shared helpers map empty and
''' 'nan' field text to zero.
''' </summary>
Public NotInheritable Class GNSS_Datensatz

    ''' <summary>
    ''' Satellite system taken from characters 1 and 2 of the first field; both GB and BD map to
    ''' BD_BEIDOU, and any pair not listed in the constructor gives nicht_definiert.
    ''' </summary>
    Public Enum eTalkerID
        GP_GPS                  'GPS
        GL_GLONASS              'GLONASS
        GN_GPS_und_GLONASS      'GN statt GL/GP (GPS und GLONASS)
        GA_GALILEO              'Galileo
        BD_BEIDOU               'BeiDou
        nicht_definiert
        ' Die Namen, unter denen die Aufrufer dieselben Werte nennen
        GPS = GP_GPS
        GLONASS = GL_GLONASS
        GALILEO = GA_GALILEO
        BEIDOU = BD_BEIDOU
    End Enum


    ''' <summary>
    ''' Sentence type taken from the characters after the talker in the first field; GSV and RMC
    ''' have no short alias, and any other identifier gives nicht_definiert.
    ''' </summary>
    Public Enum mögliche_Arten
        GSV_sichtbare_GNSS_Satelliten
        GSA_GNSS_DOP_und_aktive_Satelliten
        GGA_GNSS_Positionsdaten
        GGQ_Echtzeitposition_mit_Koordinatenqualität

        LLQ_Alrinor_lokale_Position_und_Qualität
        RMC_empfohlene_Minimum_spezifische_GNSS_Daten
        GST_GNSS_Pseudorange_Error_STatistics
        nicht_definiert
        ' Die Namen, unter denen die Aufrufer dieselben Werte nennen
        GSA = GSA_GNSS_DOP_und_aktive_Satelliten
        GGA = GGA_GNSS_Positionsdaten
        GPGGA = GGA_GNSS_Positionsdaten
        GGQ = GGQ_Echtzeitposition_mit_Koordinatenqualität
        LLQ = LLQ_Alrinor_lokale_Position_und_Qualität
        GST = GST_GNSS_Pseudorange_Error_STatistics
        Unbekannt = nicht_definiert
    End Enum

    Public Enum mögliche_Hemisphären
        Nord
        Süd
        Ost
        West
        nicht_definiert
    End Enum

    ''' <summary>
    ''' Turns an hhmmss.ss time field into hh:mm:ss and drops the fraction: 123519.00 gives
    ''' 12:35:19. Anything shorter than 9 characters, including a time without fractional seconds
    ''' such as 123519, yields an empty string.
    ''' </summary>
    Private Shared Function Formatiere_UTC_Zeit(ByVal UTC_Zeit As String) As String
        If UTC_Zeit.Length >= 9 Then
            Return UTC_Zeit.Substring(0, 2) & ":" & UTC_Zeit.Substring(2, 2) & ":" & UTC_Zeit.Substring(4, 2)
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Turns a six-character DDMMYY field into DD.MM.20YY by inserting dots and a fixed century
    ''' prefix; any other length yields an empty string.
    ''' </summary>
    Private Shared Function Formatiere_UTC_Datum(ByVal UTC_Datum As String) As String
        If UTC_Datum.Length = 6 Then
            Return UTC_Datum.Substring(0, 2) & "." & UTC_Datum.Substring(2, 2) & ".20" & UTC_Datum.Substring(4, 2)
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Trims the field, maps an empty field or nan (any case) to 0, and replaces dots with commas,
    ''' so 1.25 becomes 1,25. CInt and CDbl parse with the current culture, so this form matches a
    ''' culture that uses the comma as decimal separator.
    ''' </summary>
    Private Shared Function Numeric_String(ByVal str As String) As String
        str = str.Trim
        If str = "" OrElse str.ToLower = "nan" Then Return "0" Else Return str.Replace(".", ",")
    End Function

    ''' <summary>
    ''' Empty or whitespace gives 0; other non-integer text makes CInt throw, which inside the
    ''' record constructor aborts parsing and leaves Datensatz_ok False.
    ''' </summary>
    Private Shared Function String_To_Integer(ByVal str As String) As Integer
        str = str.Trim
        If str = "" Then Return 0 Else Return CInt(str)
    End Function

    ''' <summary>
    ''' Same text rules as Numeric_String but returns the parsed Double: empty or nan gives 0.0, and
    ''' conversion errors go to the caller.
    ''' </summary>
    Private Shared Function String_To_Double(ByVal str As String) As Double
        str = str.Trim
        If str = "" OrElse str.ToLower = "nan" Then Return 0.0 Else Return CDbl(str.Replace(".", ","))
    End Function

    ''' <summary>
    ''' Decimal counterpart, used for the height deviation in GST.
    ''' </summary>
    Private Shared Function String_To_Decimal(ByVal str As String) As Decimal
        str = str.Trim
        If str = "" OrElse str.ToLower = "nan" Then Return 0 Else Return CDec(str.Replace(".", ","))
    End Function

    ''' <summary>
    ''' Separates the NMEA sentence from appended comma-separated values; a marker at position 0 is
    ''' ignored, and the values are used only for GGA sentences.
    ''' </summary>
    Public Const Extension As String = "|EXT|"

    ''' <summary>
    ''' Stays nicht_definiert for empty input, a checksum mismatch, a first field that is not six
    ''' characters long, or an exception before the talker is read.
    ''' </summary>
    Public TalkerID As eTalkerID = eTalkerID.nicht_definiert

    Public Art As mögliche_Arten = mögliche_Arten.nicht_definiert

    ''' <summary>
    ''' Text after the first '*' in the last comma-separated field, e.g. 47 from ...,M,,*47; if that
    ''' field has no '*', CheckSum holds the whole field and the field stays unchanged.
    ''' </summary>
    Public CheckSum As String

    ''' <summary>
    ''' Trimmed input without the extension part; the '*' and checksum remain in this string,
    ''' although they are removed from the last entry of Datensatz_Felder.
    ''' </summary>
    Public Datensatz As String
    ''' <summary>
    ''' Entry 0 is the address such as $GNGGA, so the nested parsers index this array by NMEA field
    ''' number; it stays Nothing for empty input.
    ''' </summary>
    Public Datensatz_Felder() As String
    ''' <summary>
    ''' Stays False on empty input, a checksum mismatch, an address of the wrong length or any
    ''' exception.
    ''' </summary>
    Public Datensatz_ok As Boolean
    ''' <summary>
    ''' Local time at which the record was parsed, not a time read from the sentence.
    ''' </summary>
    Public Datum_und_Uhrzeit As Date

    ''' <summary>
    ''' At most one of these is set, matching Art, and the rest stay Nothing; Daten_GGA holds a
    ''' GGA_Extended when an extension was present.
    ''' </summary>
    Public Daten_GSV As GSV
    Public Daten_GSA As GSA
    Public Daten_GGA As GGA
    Public Daten_GGQ As GGQ
    Public Daten_RMC As RMC
    Public Daten_LLQ As LLQ
    Public Daten_GST As GST

    ''' <summary>
    ''' Compares the parsed field arrays element by element, so two sentences that differ only in
    ''' checksum text or in an appended extension count as identical. Nothing or a different field
    ''' count gives False. Both records must have been built from non-empty input so that
    ''' Datensatz_Felder exists.
    ''' </summary>
    Public Function istIdentisch(ByVal Vergleich As GNSS_Datensatz) As Boolean

        If Vergleich IsNot Nothing Then
            If Me.Datensatz_Felder.Length = Vergleich.Datensatz_Felder.Length Then
                For i As Integer = 0 To Me.Datensatz_Felder.Length - 1
                    If Me.Datensatz_Felder(i) <> Vergleich.Datensatz_Felder(i) Then Return False
                Next
            Else
                Return False
            End If
        Else
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' When Checksum_prüfen is False, a sentence without '*' is accepted and its whole last field
    ''' lands in CheckSum. Parsing never throws to the caller: every exception is caught, and only
    ''' Datensatz_ok reports success.
    ''' </summary>
    Public Sub New(ByVal Daten As String, Optional ByVal Checksum_prüfen As Boolean = True)

        Datensatz = Daten.Trim
        If Datensatz <> String.Empty Then
            Try
                Dim APP_Extension() As String = Nothing
                Dim Index As Integer = Datensatz.IndexOf(Extension)
                ' Index > 0 ignores a marker at the very start. The extension is split at commas,
                ' so |EXT|12.5,90 gives {12.5, 90}, and the sentence is cut before the marker, so
                ' neither the field split nor the checksum test sees it.
                If Index > 0 Then
                    APP_Extension = Datensatz.Substring(Index + Extension.Length).Split(CChar(","))
                    Datensatz = Datensatz.Substring(0, Index)
                End If
                Datensatz_Felder = Datensatz.Split(CChar(","))

                CheckSum = Datensatz_Felder(Datensatz_Felder.Length - 1)
                Dim CheckSumPos As Integer = CheckSum.IndexOf("*")
                If CheckSumPos >= 0 Then
                    CheckSum = CheckSum.Substring(CheckSumPos + 1)
                    ' Removing the '*hh' suffix leaves the last data field clean, e.g. 2.1*39
                    ' becomes 2.1.
                    Datensatz_Felder(Datensatz_Felder.Length - 1) = Datensatz_Felder(Datensatz_Felder.Length - 1).Substring(0, CheckSumPos)
                End If

                ' The checksum is computed over Datensatz, which still contains '*' and the
                ' checksum, and compared with CheckSum. On mismatch the constructor returns with
                ' Datensatz_ok False and TalkerID and Art unset.
                If Checksum_prüfen Then If Funktionen.GetNMEAChecksum(Datensatz) <> CheckSum Then Exit Sub

                '   Aufbau: $<Talker_ID><Sentence_Identifier>
                '   z. B.: $GNGGA (GPS, GLONASS, GGA)

                ' Sentence Identifier (3 Stellen):
                '    GSV (GNSS Satellites In View)
                '    GSA (GNSS Dilution Of Precision and Active Satellites)
                '    GGA (GNSS Fix Data)
                '    GGQ (Alrinor Echtzeitposition mit Positionsqualität)
                '    LLQ (Alrinor lokale Position und Qualität)
                '    RMC (Recommended Minimum Navigation Data)
                '    GST (GNSS Pseudorange Error Statistics)

                If Datensatz_Felder(0).Length = 6 Then
                    'Satellitensysteme identifizieren
                    Select Case Datensatz_Felder(0).Substring(1, 2)
                        ' Reached only when the address is exactly six characters, $ plus two
                        ' talker letters plus three type letters; $GNGGA gives talker GN and type
                        ' GGA. A longer or shorter address skips all parsing.
                        Case "GL" : TalkerID = eTalkerID.GL_GLONASS
                        Case "GP" : TalkerID = eTalkerID.GP_GPS
                        Case "GN" : TalkerID = eTalkerID.GN_GPS_und_GLONASS
                        Case "GA" : TalkerID = eTalkerID.GA_GALILEO
                        Case "GB", "BD" : TalkerID = eTalkerID.BD_BEIDOU
                        Case Else : TalkerID = eTalkerID.nicht_definiert
                    End Select

                    'NMEA Datensatz identifizieren
                    Select Case Datensatz_Felder(0).Substring(3)
                        ' Each branch passes the whole field array. The nested parsers read fixed
                        ' field positions and throw on records that are too short, which the
                        ' surrounding Catch turns into Datensatz_ok False.
                        Case "GSV"
                            Art = mögliche_Arten.GSV_sichtbare_GNSS_Satelliten
                            Daten_GSV = New GSV(Datensatz_Felder, TalkerID)
                        Case "GSA"
                            Art = mögliche_Arten.GSA_GNSS_DOP_und_aktive_Satelliten
                            Daten_GSA = New GSA(Datensatz_Felder, TalkerID)
                        Case "GGA"
                            Art = mögliche_Arten.GGA_GNSS_Positionsdaten
                            ' A GGA with an extension becomes GGA_Extended, which needs at least
                            ' two extension values.
                            If APP_Extension Is Nothing Then
                                Daten_GGA = New GGA(Datensatz_Felder)
                            Else
                                Daten_GGA = New GGA_Extended(Datensatz_Felder, APP_Extension)
                            End If
                        Case "GGQ"
                            Art = mögliche_Arten.GGQ_Echtzeitposition_mit_Koordinatenqualität
                            Daten_GGQ = New GGQ(Datensatz_Felder)
                        Case "RMC"
                            Art = mögliche_Arten.RMC_empfohlene_Minimum_spezifische_GNSS_Daten
                            Daten_RMC = New RMC(Datensatz_Felder)

                        Case "LLQ"
                            Art = mögliche_Arten.LLQ_Alrinor_lokale_Position_und_Qualität
                            Daten_LLQ = New LLQ(Datensatz_Felder)
                        Case "GST"
                            Art = mögliche_Arten.GST_GNSS_Pseudorange_Error_STatistics
                            Daten_GST = New GST(Datensatz_Felder)

                        Case Else
                            ' Unknown types still count as parsed: Datensatz_ok becomes True with
                            ' no Daten_ field filled.
                            Art = mögliche_Arten.nicht_definiert
                    End Select

                    Datum_und_Uhrzeit = Now

                    Datensatz_ok = True

                End If
            Catch ex As Exception
            End Try
        End If

    End Sub


#Region "GSV"

    ''' <summary>
    ''' Parses one GSV message: the message count and number, the satellites in view, then one
    ''' clsSAT_Daten per four-field block starting at index 4.
    ''' </summary>
    Public Class GSV

        Public Sub New(ByVal Felder() As String, ByVal TalkerID As eTalkerID)

            Anzahl_Messages = String_To_Integer(Felder(1))
            Message_Nummer = String_To_Integer(Felder(2))
            Anzahl_theoretisch_sichtbare_Satelliten = CInt(Numeric_String(Felder(3)))

            ' The block count uses floating division and CInt rounding: 20 fields give (20-4)/4 =
            ' 4 satellites, and 12 fields give 2.
            Dim AnzahlSatelliten As Integer = CInt((Felder.Length - 4) / 4)
            Dim i As Integer = 4

            For SAT = 1 To AnzahlSatelliten
                Dim Satellit As New clsSAT_Daten
                Satellit.Satelliten_Nummer = CInt(Numeric_String(Felder(i)))
                ' Empty elevation, azimuth or SNR fields leave the Double at 0, so 0 also stands
                ' for not tracked; an empty satellite number becomes 0 through Numeric_String.
                If Felder(i + 1).Trim <> "" Then Satellit.Elevation_in_Grad = CDbl(Numeric_String(Felder(i + 1)))
                If Felder(i + 2).Trim <> "" Then Satellit.Azimut_in_Grad = CDbl(Numeric_String(Felder(i + 2)))
                If Felder(i + 3).Trim <> "" Then Satellit.Signal_to_Noise_Ratio_dB = CDbl(Numeric_String(Felder(i + 3)))

                ' Under the combined GN talker the system is inferred from the satellite number:
                ' 32 or below counts as GPS, anything higher (e.g. 65) as GLONASS. Other talkers
                ' are copied, including nicht_definiert.
                If TalkerID = eTalkerID.GN_GPS_und_GLONASS Then
                    If Satellit.Satelliten_Nummer <= 32 Then
                        Satellit.System = eTalkerID.GP_GPS
                    Else
                        Satellit.System = eTalkerID.GL_GLONASS
                    End If
                Else
                    Satellit.System = TalkerID
                End If

                SAT_Daten.Add(Satellit)

                i += 4
            Next

        End Sub

        Public Class clsSAT_Daten

            Public Satelliten_Nummer As Integer
            ' 0 - 90 (Grad); kann fehlen, wenn nicht verfolgt

            Public Elevation_in_Grad As Double
            ' 000 - 359 (Grad, rechtweisend); kann fehlen, wenn nicht verfolgt

            Public Azimut_in_Grad As Double
            ' 00 - 99 (dBHz); kann fehlen, wenn nicht verfolgt

            Public Signal_to_Noise_Ratio_dB As Double

            ''' <summary>
            ''' Set from the talker or, for GN, from the satellite number range.
            ''' </summary>
            Public System As eTalkerID

        End Class

        Public Anzahl_Messages As Integer   'Anzahl der Messages 1-9
        Public Message_Nummer As Integer        'Nummer der Message 1-9
        Public Anzahl_theoretisch_sichtbare_Satelliten As Integer
        ''' <summary>
        ''' Filled in field order with the satellites of this one message only, not the total across
        ''' a series of messages.
        ''' </summary>
        Public SAT_Daten As New List(Of clsSAT_Daten)

    End Class

#End Region

#Region "GSA"

    ''' <summary>
    ''' Reads the satellite IDs used in the fix plus PDOP, HDOP and VDOP. It handles both the
    ''' 18-field layout and a longer one that ends with a system ID.
    ''' </summary>
    Public Class GSA

        Public Sub New(ByVal Felder() As String, ByVal TalkerID As eTalkerID)

            ' A classic GSA has 18 fields: address, mode, fix type, 12 ID slots, PDOP, HDOP and
            ' VDOP. Anything longer is read from the end; for 19 fields, n = 14, PDOP is at 15,
            ' HDOP at 16, VDOP at 17 and the system ID at 18.
            Dim eindeutig_Version_4 As Boolean = Felder.Count > 18

            Dim n As Integer
            If eindeutig_Version_4 Then
                n = Felder.Length - 5
            Else
                n = 14
            End If

            For Index = 3 To n
                ' Empty ID slots are skipped, so the list holds only used satellites.
                If Felder(Index) <> "" Then
                    Dim Sat As New verwendeter_Satellit(String_To_Integer(Felder(Index)))

                    ' GP and GN apply the rule that 32 or below means GPS and anything else
                    ' GLONASS; GL, GA and BD set their system directly, and other talkers leave
                    ' nicht_definiert.
                    Select Case TalkerID
                        Case eTalkerID.GL_GLONASS : Sat.Satelliten_Art = verwendeter_Satellit.mögliche_Satelliten_Arten.GLONASS
                        Case eTalkerID.GA_GALILEO : Sat.Satelliten_Art = verwendeter_Satellit.mögliche_Satelliten_Arten.GALILEO
                        Case eTalkerID.BD_BEIDOU : Sat.Satelliten_Art = verwendeter_Satellit.mögliche_Satelliten_Arten.BEIDOU
                        Case eTalkerID.GP_GPS, eTalkerID.GN_GPS_und_GLONASS
                            If Sat.Satelliten_Nummer <= 32 Then
                                Sat.Satelliten_Art = verwendeter_Satellit.mögliche_Satelliten_Arten.GPS
                            Else
                                Sat.Satelliten_Art = verwendeter_Satellit.mögliche_Satelliten_Arten.GLONASS
                            End If
                    End Select

                    verwendete_Satelliten.Add(Sat)
                End If
            Next

            ' A trailing system ID of 1 to 4 overrides the talker-based system for every satellite
            ' of the message; other values keep it.
            If eindeutig_Version_4 Then
                For Each Sat As verwendeter_Satellit In verwendete_Satelliten
                    Select Case Felder(Felder.Length - 1)
                        Case "1" : Sat.Satelliten_Art = verwendeter_Satellit.mögliche_Satelliten_Arten.GPS
                        Case "2" : Sat.Satelliten_Art = verwendeter_Satellit.mögliche_Satelliten_Arten.GLONASS
                        Case "3" : Sat.Satelliten_Art = verwendeter_Satellit.mögliche_Satelliten_Arten.GALILEO
                        Case "4" : Sat.Satelliten_Art = verwendeter_Satellit.mögliche_Satelliten_Arten.BEIDOU
                    End Select
                Next

                PDOP = String_To_Double(Felder(Felder.Length - 4))
                HDOP = String_To_Double(Felder(Felder.Length - 3))
                VDOP = String_To_Double(Felder(Felder.Length - 2))
            Else
                ' Fixed positions of the 18-field layout; fewer fields make this throw and fail
                ' the whole record.
                PDOP = String_To_Double(Felder(15))
                HDOP = String_To_Double(Felder(16))
                VDOP = String_To_Double(Felder(17))
            End If

        End Sub

        Public Class verwendeter_Satellit

            Public Sub New(ByVal Satelliten_ID As Integer)
                Me.Satelliten_Nummer = Satelliten_ID
            End Sub

            Public Enum mögliche_Satelliten_Arten

                '   GNSS used for the navigation solution
                GPS         'U.S.
                SBAS        'Satellite Based Augmentation System
                GLONASS     'Russian
                GALILEO     'European
                BEIDOU      'Chinese
                nicht_definiert
            End Enum

            Public Satelliten_Nummer As Integer
            Public Satelliten_Art As mögliche_Satelliten_Arten = mögliche_Satelliten_Arten.nicht_definiert

        End Class

        Public verwendete_Satelliten As New List(Of verwendeter_Satellit)
        Public PDOP As Double
        Public HDOP As Double
        Public VDOP As Double

    End Class

#End Region

#Region "GGA"

    ''' <summary>
    ''' Keeps selected GGA fields: UTC time, latitude and longitude as normalised text, altitude,
    ''' geoid separation and differential station ID.
    ''' </summary>
    Public Class GGA

        Public Sub New(ByVal Felder() As String)

            ' Field 1 is kept raw as hhmmss.ss; formatting happens on demand.
            UTC_Zeit = Felder(1)

            ' Latitude ddmm.mmmm and longitude dddmm.mmmm stay as comma-decimal strings in
            ' degrees-and-minutes form. The hemisphere letters in fields 3 and 5 are not read
            ' here.
            Breite = Numeric_String(Felder(2))
            Länge = Numeric_String(Felder(4))

            ' Field 9 is altitude, and the unit letter in field 10 is not read; an empty field
            ' gives 0.
            Höhe_über_bzw_unter_Meeresspiegel = String_To_Double(Felder(9))
            ' Field 11 is the geoid separation; an empty field becomes 0 through Numeric_String.
            Geoidundulation = CDbl(Numeric_String(Felder(11)))

            ' Needs at least 15 fields; a shorter sentence throws here and the record is not
            ' marked ok.
            Differentielle_Basisstation = Felder(14)

        End Sub

        Public Function UTC_Zeit_interpretiert() As String
            Return Formatiere_UTC_Zeit(UTC_Zeit)
        End Function

        ''' <summary>
        ''' Combines the local date at call time with the sentence's UTC time and parses the result
        ''' with CDate in the current culture; 123519.00 gives today 12:35:19. The date never comes
        ''' from the sentence, and a time shorter than 9 characters gives midnight.
        ''' </summary>
        Public Function getDatumUhrzeit() As Date
            Return CDate(Now.ToString("dd.MM.yyyy") & " " & Formatiere_UTC_Zeit(UTC_Zeit))
        End Function

        Public UTC_Zeit As String = ""
        Public Breite As String
        Public Länge As String
        Public Höhe_über_bzw_unter_Meeresspiegel As Double
        Public Geoidundulation As Double
        Public Differentielle_Basisstation As String = ""

    End Class

#Region "GGA_Extended"

    ''' <summary>
    ''' GGA plus two extension values: entry 0 becomes TiltAngle and entry 1 TiltOrientation, both
    ''' through String_To_Double; fewer than two entries throw and fail the record.
    ''' </summary>
    Public Class GGA_Extended
        Inherits GGA

        Public Sub New(ByVal Felder() As String, ByVal Erweiterung() As String)
            MyBase.New(Felder)
            Me.TiltAngle = String_To_Double(Erweiterung(0))
            Me.TiltOrientation = String_To_Double(Erweiterung(1))
        End Sub

        Public TiltAngle As Double
        Public TiltOrientation As Double

    End Class

#End Region

#End Region

#Region "GGQ"

    ''' <summary>
    ''' Reads the position quality from field 7 and the coordinate quality from field 9; field 12,
    ''' when present, supplies the 2D quality.
    ''' </summary>
    Public Class GGQ

        Public Enum mögliche_Positionsqualitäten
            Position_nicht_verfügbar_oder_ungültig
            keine_Echtzeitposition_Navigationslösung
            Echtzeitposition_Mehrdeutigkeit_nicht_fixiert
            Echtzeitposition_Mehrdeutigkeit_fixiert
            nicht_definiert
        End Enum

        Public Positionsqualität As mögliche_Positionsqualitäten = mögliche_Positionsqualitäten.nicht_definiert

        Public Koordinatenqualität_in_Meter As Double
        Public Koordinatenqualität_in_Meter_2D As Double

        Public Sub New(ByVal Felder() As String)

            ' Codes 0 to 3 map to the enum in order; other text, including an empty field, gives
            ' nicht_definiert.
            Select Case Felder(7)
                Case "0" : Positionsqualität = mögliche_Positionsqualitäten.Position_nicht_verfügbar_oder_ungültig
                Case "1" : Positionsqualität = mögliche_Positionsqualitäten.keine_Echtzeitposition_Navigationslösung
                Case "2" : Positionsqualität = mögliche_Positionsqualitäten.Echtzeitposition_Mehrdeutigkeit_nicht_fixiert
                Case "3" : Positionsqualität = mögliche_Positionsqualitäten.Echtzeitposition_Mehrdeutigkeit_fixiert
                Case Else : Positionsqualität = mögliche_Positionsqualitäten.nicht_definiert
            End Select

            Koordinatenqualität_in_Meter = String_To_Double(Felder(9))
            ' With 12 fields or fewer, the 2D value falls back to the field 9 value.
            If Felder.Length > 12 Then
                Koordinatenqualität_in_Meter_2D = String_To_Double(Felder(12))
            Else
                Koordinatenqualität_in_Meter_2D = Koordinatenqualität_in_Meter
            End If

        End Sub

    End Class

#End Region

#Region "RMC - Recommended Minimum Navigation Information"

    ' Empty fields may mean that data is temporarily unavailable

    Public Class RMC

        Public Sub New(ByVal Felder() As String)

            ' Fields:
            ' 1 Time in UTC in format HHMMSS.SS
            ' 2 Status: A = valid position, V = navigation receiver warning
            ' 3 Latitude in format DDMM.MMMMM
            ' 4 N: North, S: South
            ' 5 Longitude in format DDDMM.MMMMM
            ' 6 W: West, E: East
            ' 7 Speed over ground in knots
            ' 8 Course over ground
            ' 9 UTC date of current data in format DDMMYY
            '10 Magnetic variation in degrees

        End Sub

    End Class

#End Region

#Region "LLQ"

    ''' <summary>
    ''' Uses the same positions as GGQ for quality (field 7) and coordinate quality (field 9), but
    ''' has no 2D value.
    ''' </summary>
    Public Class LLQ

        Public Enum mögliche_Positionsqualitäten
            Position_nicht_verfügbar_oder_ungültig '0 
            keine_Echtzeitposition_Navigationslösung '1 
            Echtzeitposition_Mehrdeutigkeit_nicht_fixiert '2 
            Echtzeitposition_Mehrdeutigkeit_fixiert '3
            nicht_definiert
        End Enum

        Public Positionsqualität As mögliche_Positionsqualitäten = mögliche_Positionsqualitäten.nicht_definiert

        Public Koordinatenqualität_in_Meter As Double

        Public Sub New(ByVal Felder() As String)

            Select Case Felder(7)
                Case "0" : Positionsqualität = mögliche_Positionsqualitäten.Position_nicht_verfügbar_oder_ungültig
                Case "1" : Positionsqualität = mögliche_Positionsqualitäten.keine_Echtzeitposition_Navigationslösung
                Case "2" : Positionsqualität = mögliche_Positionsqualitäten.Echtzeitposition_Mehrdeutigkeit_nicht_fixiert
                Case "3" : Positionsqualität = mögliche_Positionsqualitäten.Echtzeitposition_Mehrdeutigkeit_fixiert
                Case Else : Positionsqualität = mögliche_Positionsqualitäten.nicht_definiert
            End Select

            Koordinatenqualität_in_Meter = String_To_Double(Felder(9))

        End Sub

    End Class
#End Region

#Region "GST"

    ''' <summary>
    ''' Derives accuracy figures from the latitude, longitude and height standard deviations in
    ''' fields 6, 7 and 8.
    ''' </summary>
    Public Class GST

        Public Sub New(ByVal Felder() As String)

            ' Both horizontal deviations must pass IsNumeric; otherwise all three results stay 0.
            If IsNumeric(Felder(6)) AndAlso IsNumeric(Felder(7)) Then

                'Berechnung der Genauigkeit
                Dim BreiteStdAbw = String_To_Double(Felder(6))
                Dim BreiteStdAbwQuadrat = BreiteStdAbw * BreiteStdAbw

                Dim LängeStdAbw = String_To_Double(Felder(7))
                Dim LängeStdAbwQuadrat = LängeStdAbw * LängeStdAbw

                ' Horizontal accuracy is the root of the summed squares: 0.3 and 0.4 give 0.5.
                zweiDimensionaleGenauigkeit = Math.Sqrt(BreiteStdAbwQuadrat + LängeStdAbwQuadrat)
                'Berechnung der Höhengenauigkeit

                If IsNumeric(Felder(8)) Then
                    ' Height is handled only when field 8 is numeric, otherwise both height
                    ' results stay 0. With 1.2 added to the values above, the 3D accuracy is
                    ' sqrt(0.09 + 0.16 + 1.44) = 1.3 and HöhenGenauigkeit is 1.2.
                    Dim HöheStdAbw As Decimal = String_To_Decimal(Felder(8))
                    Dim HöheStdAbwQuadrat As Decimal = HöheStdAbw * HöheStdAbw

                    dreiDimensionaleGenauigkeit = Math.Sqrt(BreiteStdAbwQuadrat + LängeStdAbwQuadrat + CDbl(HöheStdAbwQuadrat))
                    HöhenGenauigkeit = CDbl(String_To_Decimal(Felder(8)))
                End If

            End If

        End Sub
        Public zweiDimensionaleGenauigkeit As Double
        Public dreiDimensionaleGenauigkeit As Double
        Public HöhenGenauigkeit As Double

    End Class

#End Region

End Class
