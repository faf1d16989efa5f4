' Holds one calculation step as a set of string values keyed by short codes, and converts it to
' and from the single delimited string kept in the database. Callers read and write values through
' the property enum. String_zu_Eigenschaft turns each member into its key, so setze_Wert, the
' hole_Wert family, init_aus_String and ToString all address the same entries. ToString joins
' non-empty pairs as key=value with Trennzeichen and masks apostrophes, and init_aus_String
' reverses both steps. Speichern passes the step to the database layer and records the returned
' ID; outside a caller-supplied transaction it may also raise a stored point number. Löschen
' removes the row by that ID.
Imports System.Text
Imports System.Xml.Serialization
Imports GEO_mobile.Funktionen

''' <summary>
''' Berechnungsschritte enthalten Einzelberechnungen, die unabhängig vom Berechnungsablauf gespeichert werden können.
''' </summary>
Public NotInheritable Class Berechnungsschritt
    ''' <summary>
    ''' Mögliche Eigenschaften eines Berechnungsschrittes
    ''' </summary>
    Public Enum mögliche_Eigenschaften
        ''' <summary>
        ''' Members without an explicit value count upward from 0 (PNR1 = 0), so their numbers
        ''' depend on position. The database string stores values under the short codes from
        ''' String_zu_Eigenschaft, not under these numbers.
        ''' </summary>
        PNR1
        PNR2
        PNR3
        PNR4
        Beobachter
        Bemerkung
        mit_Höhenberechnung_Flag
        Instrumentenhöhe
        Standpunkthöhe
        automatische_Orientierung
        ABM_Abmarkungsart
        DES_Description
        GST_Genauigkeit
        KST_Koordinatenstatus
        SY_Symbolcode
        OA_Objektart
        LST_Lagestatus
        HST_Höhenstatus
        Reflektorhöhe
        Strecke
        Richtung
        Zenit
        Mittelungsabfrage_Ergebnis
        X_Koordinate
        Y_Koordinate
        Z_Koordinate
        Anzahl_Bogenpunkte
        Bogenlänge
        Radius1
        Radius2
        Raute1
        Raute2
        AMass
        AMass_seitlich
        EMass
        EMass_seitlich
        Linie
        Seitlich
        Parallelpunkt1_PNR
        Parallelpunkt2_PNR
        freie_Stationierung_Flag
        Punktcode_Index
        Mivimextion_PNR_Ursprung_Liste
        Mivimextion_PNR_Ziel_Liste
        Mivimextion_PNR_aktiv_Liste
        Mivimextion_Restklaffen_verteilen
        ''' <summary>
        ''' Explicit values break the running count here. Mivimextion_Restklaffen_verteilen is 45,
        ''' these two take 47 and 46, Fortgesetzte_Messung is 48, and LST_Lagestatus_Ziel jumps to
        ''' 51, leaving 49 and 50 unused. Inserting or reordering members changes the numbers of all
        ''' members after them.
        ''' </summary>
        Mivimextion_Maßstab = 47
        Einzelpunkt_oder_Punktgruppe = 46
        Fortgesetzte_Messung = 48
        LST_Lagestatus_Ziel = 51
        Strecke2
        Richtung2
        Zenit2
        GPS_Antennenhöhe
        GPS_Anzahl_der_Epochen
        GPS_Datum
        GPS_DOP
        GPS_Genauigkeit_Höhe
        GPS_Genauigkeit_Lage
        GPS_SV
        GPS_VRS
        GPS_Messdaten
        GPS_Sollhöhe
        ''' <summary>
        ''' GPS_Sollhöhe is 64, so 65 stays unused and the members from here count on from 66 up to
        ''' Bemerkung_zur_Absteckung at 108.
        ''' </summary>
        Achsabsteckung_PNR1 = 66
        Achsabsteckung_PNR2
        Achsabsteckung_Soll_Y
        Achsabsteckung_Soll_X
        GPS_Höhenoffset_anbringen
        GPS_X_Koordinate
        GPS_Y_Koordinate
        GPS_Z_Koordinate
        GPS_PDOP
        GPS_HDOP
        GPS_KQ_2D
        GPS_KQ_3D
        GPS_SerienNr_Antenne
        GPS_Antennentyp
        LinExzArt
        Punktcodes_Version
        PNR1_istAltpunkt
        PNR2_istAltpunkt
        PNR3_istAltpunkt
        PNR4_istAltpunkt
        Parallelpunkt1_PNR_ist_Altpunkt
        Parallelpunkt2_PNR_ist_Altpunkt
        Achsabsteckung_PNR1_ist_Altpunkt
        Achsabsteckung_PNR2_ist_Altpunkt
        Mivimextion_PNR_Ursprung_ist_Altpunkt_Liste
        Mivimextion_PNR_Ziel_ist_Altpunkt_Liste
        GPS_Geoidundulation
        Achsabsteckung_Soll_Z
        Prismenkonstante
        PPM
        Prismenkonstante_PPM_angebracht
        Prismenbezeichnung
        Datum
        Bemerkung_intern
        Foto_Dateiname
        Linienerfassungen
        Topographie
        Undulationstabelle
        GPS_Höhenoffset
        GPS_VDOP
        Schrägmessung
        Instrument
        Bemerkung_zur_Absteckung
    End Enum

    ''' <summary>
    ''' Gibt die Eigenschaft als Teil eines Strings zurück
    ''' </summary>
    Public Shared Function String_zu_Eigenschaft(ByVal Eigenschaft As mögliche_Eigenschaften) As String
        ' Maps each property to the short key used in _Werte and in the stored string. Every
        ' member of mögliche_Eigenschaften has its own case and its own code, so no two properties
        ' share a slot. Changing a returned code leaves values already saved under the old code
        ' unreachable through hole_Wert.
        Select Case Eigenschaft
            Case mögliche_Eigenschaften.ABM_Abmarkungsart
                Return "ABM"
            Case mögliche_Eigenschaften.Achsabsteckung_PNR1
                Return "AA_P1"
            Case mögliche_Eigenschaften.Achsabsteckung_PNR1_ist_Altpunkt
                Return "AA_P1_IST_ALT"
            Case mögliche_Eigenschaften.Achsabsteckung_PNR2
                Return "AA_P2"
            Case mögliche_Eigenschaften.Achsabsteckung_PNR2_ist_Altpunkt
                Return "AA_P2_IST_ALT"
            Case mögliche_Eigenschaften.Achsabsteckung_Soll_X
                Return "AA_SX"
            Case mögliche_Eigenschaften.Achsabsteckung_Soll_Y
                Return "AA_SY"
            Case mögliche_Eigenschaften.Achsabsteckung_Soll_Z
                Return "AA_SZ"
            Case mögliche_Eigenschaften.Prismenkonstante_PPM_angebracht
                Return "S_ADD_PPM"
            Case mögliche_Eigenschaften.AMass
                Return "AM"
            Case mögliche_Eigenschaften.AMass_seitlich
                Return "AMS"
            Case mögliche_Eigenschaften.Anzahl_Bogenpunkte
                Return "BP"
            Case mögliche_Eigenschaften.automatische_Orientierung
                Return "ORI"
            Case mögliche_Eigenschaften.Bemerkung
                Return "BEM"
            Case mögliche_Eigenschaften.Bemerkung_intern
                Return "BEM_INT"
            Case mögliche_Eigenschaften.Bemerkung_zur_Absteckung
                Return "BEM_ABST"
            Case mögliche_Eigenschaften.Beobachter
                Return "BEO"
            Case mögliche_Eigenschaften.Bogenlänge
                Return "BL"
            Case mögliche_Eigenschaften.Datum
                Return "DAT"
            Case mögliche_Eigenschaften.DES_Description
                Return "DES"
            Case mögliche_Eigenschaften.Einzelpunkt_oder_Punktgruppe
                Return "PUNKTGRUPPE"
            Case mögliche_Eigenschaften.EMass
                Return "EM"
            Case mögliche_Eigenschaften.EMass_seitlich
                Return "EMS"
            Case mögliche_Eigenschaften.Fortgesetzte_Messung
                Return "FORT"
            Case mögliche_Eigenschaften.Foto_Dateiname
                Return "FOTO"
            Case mögliche_Eigenschaften.freie_Stationierung_Flag
                Return "FST"
            Case mögliche_Eigenschaften.GPS_Antennenhöhe
                Return "GPS_AH"
            Case mögliche_Eigenschaften.GPS_Antennentyp
                Return "GPS_ANTENNE"
            Case mögliche_Eigenschaften.GPS_Anzahl_der_Epochen
                Return "GPS_ANZEP"
            Case mögliche_Eigenschaften.GPS_Datum
                Return "GPS_DAT"
            Case mögliche_Eigenschaften.GPS_DOP
                Return "GPS_DOP"
            Case mögliche_Eigenschaften.GPS_Genauigkeit_Höhe
                Return "GPS_HGENAU"
            Case mögliche_Eigenschaften.GPS_Genauigkeit_Lage
                Return "GPS_LGENAU"
            Case mögliche_Eigenschaften.GPS_Geoidundulation
                Return "GPS_GEOID"
            Case mögliche_Eigenschaften.GPS_HDOP
                Return "GPS_HDOP"
            Case mögliche_Eigenschaften.GPS_Höhenoffset
                Return "GPS_HOEHENOFFSET"
            Case mögliche_Eigenschaften.GPS_Höhenoffset_anbringen
                Return "GPS_HOFF"
            Case mögliche_Eigenschaften.GPS_KQ_2D
                Return "GPS_KQ2D"
            Case mögliche_Eigenschaften.GPS_KQ_3D
                Return "GPS_KQ3D"
            Case mögliche_Eigenschaften.GPS_Messdaten
                Return "GPS_MD"
            Case mögliche_Eigenschaften.GPS_PDOP
                Return "GPS_PDOP"
            Case mögliche_Eigenschaften.GPS_SerienNr_Antenne
                Return "GPS_SERIENNR"
            Case mögliche_Eigenschaften.GPS_Sollhöhe
                Return "GPS_Z_SOLL"
            Case mögliche_Eigenschaften.GPS_SV
                Return "GPS_SV"
            Case mögliche_Eigenschaften.GPS_VDOP
                Return "GPS_VDOP"
            Case mögliche_Eigenschaften.GPS_VRS
                Return "GPS_VRS"
            Case mögliche_Eigenschaften.GPS_X_Koordinate
                Return "GPS_X"
            Case mögliche_Eigenschaften.GPS_Y_Koordinate
                Return "GPS_Y"
            Case mögliche_Eigenschaften.GPS_Z_Koordinate
                Return "GPS_Z"
            Case mögliche_Eigenschaften.GST_Genauigkeit
                Return "GST"
            Case mögliche_Eigenschaften.HST_Höhenstatus
                Return "HST"
            Case mögliche_Eigenschaften.Instrument
                Return "INSTR"
            Case mögliche_Eigenschaften.Instrumentenhöhe
                Return "IH"
            Case mögliche_Eigenschaften.KST_Koordinatenstatus
                Return "KST"
            Case mögliche_Eigenschaften.LinExzArt
                Return "LINEXZART"
            Case mögliche_Eigenschaften.Linie
                Return "LIN"
            Case mögliche_Eigenschaften.Linienerfassungen
                Return "LINERF"
            Case mögliche_Eigenschaften.LST_Lagestatus
                Return "LST"
            Case mögliche_Eigenschaften.LST_Lagestatus_Ziel
                Return "LST_ZIEL"
            Case mögliche_Eigenschaften.mit_Höhenberechnung_Flag
                Return "MH"
            Case mögliche_Eigenschaften.Mittelungsabfrage_Ergebnis
                Return "MITTL"
            Case mögliche_Eigenschaften.OA_Objektart
                Return "OA"
            Case mögliche_Eigenschaften.Parallelpunkt1_PNR
                Return "PP1"
            Case mögliche_Eigenschaften.Parallelpunkt1_PNR_ist_Altpunkt
                Return "PP1_IST_ALT"
            Case mögliche_Eigenschaften.Parallelpunkt2_PNR
                Return "PP2"
            Case mögliche_Eigenschaften.Parallelpunkt2_PNR_ist_Altpunkt
                Return "PP2_IST_ALT"
            Case mögliche_Eigenschaften.PNR1
                Return "P1"
            Case mögliche_Eigenschaften.PNR1_istAltpunkt
                Return "P1_IST_ALT"
            Case mögliche_Eigenschaften.PNR2
                Return "P2"
            Case mögliche_Eigenschaften.PNR2_istAltpunkt
                Return "P2_IST_ALT"
            Case mögliche_Eigenschaften.PNR3
                Return "P3"
            Case mögliche_Eigenschaften.PNR3_istAltpunkt
                Return "P3_IST_ALT"
            Case mögliche_Eigenschaften.PNR4
                Return "P4"
            Case mögliche_Eigenschaften.PNR4_istAltpunkt
                Return "P4_IST_ALT"
            Case mögliche_Eigenschaften.Punktcode_Index
                Return "PCODE"
            Case mögliche_Eigenschaften.Punktcodes_Version
                Return "PCODE_VE"
            Case mögliche_Eigenschaften.Prismenbezeichnung
                Return "PRIBEZ"
            Case mögliche_Eigenschaften.Prismenkonstante
                Return "PRIKON"
            Case mögliche_Eigenschaften.PPM
                Return "PPM"
            Case mögliche_Eigenschaften.Radius1
                Return "R1"
            Case mögliche_Eigenschaften.Radius2
                Return "R2"
            Case mögliche_Eigenschaften.Raute1
                Return "#1"
            Case mögliche_Eigenschaften.Raute2
                Return "#2"
            Case mögliche_Eigenschaften.Reflektorhöhe
                Return "RH"
            Case mögliche_Eigenschaften.Richtung
                Return "R"
            Case mögliche_Eigenschaften.Richtung2
                Return "R_2"
            Case mögliche_Eigenschaften.Schrägmessung
                Return "SCHRAEG"
            Case mögliche_Eigenschaften.Seitlich
                Return "SEIT"
            Case mögliche_Eigenschaften.Standpunkthöhe
                Return "SPH"
            Case mögliche_Eigenschaften.Strecke
                Return "S"
            Case mögliche_Eigenschaften.Strecke2
                Return "S_2"
            Case mögliche_Eigenschaften.SY_Symbolcode
                Return "SY"
            Case mögliche_Eigenschaften.Topographie
                Return "TOPO"
            Case mögliche_Eigenschaften.Mivimextion_Maßstab
                Return "MASS"
            Case mögliche_Eigenschaften.Mivimextion_PNR_Ursprung_Liste
                Return "P_LST_UR"
            Case mögliche_Eigenschaften.Mivimextion_PNR_Ziel_Liste
                Return "P_LST_ZIEL"
            Case mögliche_Eigenschaften.Mivimextion_PNR_aktiv_Liste
                Return "P_LST_AKTIV"
            Case mögliche_Eigenschaften.Mivimextion_PNR_Ursprung_ist_Altpunkt_Liste
                Return "P_LST_UR_IST_ALT"
            Case mögliche_Eigenschaften.Mivimextion_PNR_Ziel_ist_Altpunkt_Liste
                Return "P_LST_ZIEL_IST_ALT"
            Case mögliche_Eigenschaften.Mivimextion_Restklaffen_verteilen
                Return "RESTKLAFFEN"
            Case mögliche_Eigenschaften.Undulationstabelle
                Return "UNDULATIONSTABELLE"
            Case mögliche_Eigenschaften.X_Koordinate
                Return "X"
            Case mögliche_Eigenschaften.Y_Koordinate
                Return "Y"
            Case mögliche_Eigenschaften.Z_Koordinate
                Return "Z"
            Case mögliche_Eigenschaften.Zenit
                Return "ZE"
            Case mögliche_Eigenschaften.Zenit2
                Return "ZE_2"
            ' Reached only for numbers that are not enum members, such as a value cast from 49 or
            ' 65. It yields the empty key, which init_aus_String never creates because it requires
            ' text before the "=".
            Case Else
                Return String.Empty
        End Select
    End Function
    ''' <summary>
    ''' Typen von unterschiedlichen Berechnungsschritten
    ''' </summary>
    Public Enum Typdefinitionen_BS
#Region "Orthogonale Kleinpunktberechnung"
        ''' <summary>
        ''' Each ..._Ausgangswerte member is its step's value times ten (Bogenschnitt 14 gives 140,
        ''' Ziele_erfassen 103 gives 1030), and orthogonale_Ausgangswerte = 60 pairs with
        ''' orthogonale_Kleinpunktberechnung = 6. Members 7 to 9, Richtungswinkel_und_Entfernung,
        ''' Linienaustausch and Fotoaustausch have no such partner.
        ''' </summary>
        orthogonale_Ausgangswerte = 60
        orthogonale_Kleinpunktberechnung = 6
        orthogonale_Absteckung = 7
        polare_Absteckung = 8
        Flächenberechnung = 9
#End Region
#Region "Geraden_Parallelenschnitt"
        Geraden_Parallelenschnitt_Ausgangswerte = 120
        Geraden_Parallelenschnitt = 12
#End Region
#Region "Kreis_Geradenschnitt"
        Kreis_Geradenschnitt_Ausgangswerte = 130
        Kreis_Geradenschnitt = 13
#End Region
#Region "Bogenschnitt"
        Bogenschnitt_Ausgangswerte = 140
        Bogenschnitt = 14
#End Region
#Region "Kreisbogenberechnung"
        Kreisbogenberechnung_Ausgangswerte = 150
        Kreisbogenberechnung = 15
#End Region
#Region "Mivimextion"
        Mivimextion_Ausgangswerte = 170
        Mivimextion = 17
#End Region
#Region "Richtungswinkel_und_Entfernung"
        Richtungswinkel_und_Entfernung = 19
#End Region
#Region "Ziele_erfassen"
        Ziele_erfassen_Ausgangswerte = 1030
        Ziele_erfassen = 103
#End Region
#Region "GPS_erfassen"
        GPS_erfassen_Ausgangswerte = 1040
        GPS_erfassen = 104
#End Region
#Region "Linienaustausch"
        Linienaustausch = 105
#End Region
#Region "Fotoaustausch"
        Fotoaustausch = 106
#End Region
    End Enum

    ''' <summary>
    ''' Mögliche Punktcodes
    ''' </summary>
    Public Enum mögliche_Punktcodes As Integer
        ''' <summary>
        ''' Neubestimmung is 0, the same number that Speichern looks for as the Punktcode_Index
        ''' string "0"; the members after it count 1 to 9.
        ''' </summary>
        Neubestimmung
        Absteckung
        Ignorieren
        Anschluss_YXZ
        Anschluss_YX
        Anschluss_Z
        Kanalprisma
        Kontrollpunkt
        Abmarkungskontrolle
        GNSS_Kontrolle
        ''' <summary>
        ''' Codes that some callers test for but the point-code list never offers. They start at
        ''' 100 so no stored Punktcode_Index matches them.
        ''' </summary>
        Achse = 100
        Kirchturm
        Schornstein
        Ankathetensystem_X_Y
        Ankathetensystem_Y_X
        Bestehender_Punkt
        Festpunkt
        Lagestandpunkt
        Anfang_Leitungslinie
        Ende_Leitungslinie
        Leitungsänderung
    End Enum

    ''' <summary>
    ''' Sets the owning calculation and the step type. ID stays -1 until Speichern receives one from
    ''' the database, and a Gehört_zu_Berechnung of -1 or less makes Speichern return False without
    ''' writing anything.
    ''' </summary>
    Public Sub New(ByVal Gehört_zu_Berechnung As Integer, ByVal Berechnungsschritt_Typ As Typdefinitionen_BS)
        gehört_zu_Berechnung_ID = Gehört_zu_Berechnung
        Typ = Berechnungsschritt_Typ
    End Sub
    ''' <summary>
    ''' Datenbank-ID
    ''' </summary>
    <XmlIgnore()> Public ID As Integer = -1
    ''' <summary>
    ''' Datenbank-ID des Berechnungsablaufs, falls vorhanden
    ''' </summary>
    <XmlIgnore()> Public gehört_zu_Berechnung_ID As Integer = -1

    ''' <summary>
    ''' The constructor always overwrites this default. Speichern uses the value to decide whether
    ''' to update the point-number parameter.
    ''' </summary>
    Public Typ As Typdefinitionen_BS = Typdefinitionen_BS.orthogonale_Kleinpunktberechnung
    ''' <summary>
    ''' Reused as the out target of TryGetValue in hole_Wert and hole_Wert_Date, so it holds the
    ''' last value found, or Nothing after a miss.
    ''' </summary>
    Private _ret As String = String.Empty
    ''' <summary>
    ''' Keys are the short codes from String_zu_Eigenschaft and are compared case-sensitively.
    ''' Values are raw strings; when loaded by init_aus_String, their apostrophes are already
    ''' restored.
    ''' </summary>
    Private _Werte As New Dictionary(Of String, String)
    ''' <summary>
    ''' Trennzeichen: String zwischen einzelnen Werten auf der Datenbank
    ''' </summary>
    <XmlIgnore()> Public Const Trennzeichen As String = "|-|"
    ''' <summary>
    ''' String, der beim Einlesen durch ein Hochkomma ersetzt wird.
    ''' </summary>
    Private Const Replace_Hochkomma As String = "rep(hk)"

    Public Function hole_Wert(ByVal Eigenschaft As mögliche_Eigenschaften) As String
        ' A missing key and a stored empty string both come back as String.Empty. Because ToString
        ' drops empty values, the two cases look the same after a save and reload.
        If _Werte.TryGetValue(String_zu_Eigenschaft(Eigenschaft), _ret) Then
            Return _ret
        End If

        Return String.Empty
    End Function


    ''' <summary>
    ''' Holt prüfend Boolean-Wert.
    ''' Mit Umwandlung, damit auch 1 und true funktionieren.
    ''' </summary>
    Public Function hole_Wert_Boolean(ByVal Eigenschaft As mögliche_Eigenschaften) As Boolean
        ' ToLower makes the test case-insensitive, so "True" from Boolean.ToString counts.
        ' Missing, empty, "0", "false" or any other text gives False.
        Select Case hole_Wert(Eigenschaft).ToLower
            Case "1", "true"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Prüft bei der Umwandlung nach Double, ob es sich um einen Double-Wert handelt: Ist das Ergebnis ungleich ein Double-Wert oder ist der Rückgabewert "", dann wird 0 zurückgegeben
    ''' </summary>
    Public Function hole_Wert_Double(ByVal Eigenschaft As mögliche_Eigenschaften) As Double
        Dim Rückgabe As String = hole_Wert(Eigenschaft)
        ' Missing values return 0 here, because the character check would otherwise accept the
        ' empty string (its loop never runs).
        If Rückgabe = "" Then Return 0.0
        ' Dots become commas and CDbl parses with the current culture, so under a comma-decimal
        ' culture "12.5" becomes "12,5" and then 12.5. Text such as "abc" fails the check and
        ' gives 0.
        If PrüfeNumeric(Rückgabe) Then
            Return CDbl(Rückgabe.Replace(".", ","))
        Else
            Return 0.0
        End If
    End Function

    Public Function hole_Wert_Date(ByVal Eigenschaft As mögliche_Eigenschaften) As DateTime
        ' Performs the same lookup as hole_Wert without calling it. A missing or empty value, or
        ' text that DateTime.Parse rejects under the current culture, gives DateTime.MinValue
        ' instead of an exception.
        If _Werte.TryGetValue(String_zu_Eigenschaft(Eigenschaft), _ret) Then
            If _ret <> String.Empty Then
                Try
                    Return DateTime.Parse(_ret)
                Catch ex As Exception
                    Return DateTime.MinValue
                End Try
            End If
        End If

        Return DateTime.MinValue
    End Function

    ''' <summary>
    ''' Accepts a string when each character is a digit, comma, minus or dot, or passes IsNumeric on
    ''' its own. It does not check how the characters are arranged.
    ''' </summary>
    Private Shared Function PrüfeNumeric(ByVal str As String) As Boolean
        For i = 0 To str.Length - 1
            Select Case str(i)
                Case ",", "-", "."
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                Case Else
                    If Not IsNumeric(str(i)) Then
                        Return False
                    End If
            End Select
        Next

        Return True
    End Function

    Public Sub setze_Wert(ByVal Eigenschaft As mögliche_Eigenschaften, ByVal Wert As String)
        ' Adds or overwrites the entry for the property's key. Storing an empty string or Nothing
        ' clears the value for persistence, because ToString skips both (VB string comparison
        ' treats Nothing as empty).
        _Werte(String_zu_Eigenschaft(Eigenschaft)) = Wert
    End Sub

    Public Sub init_aus_String(ByVal Einzel_Informationen As String)
        ' Existing entries are kept and only overwritten by keys present in the text, so loading
        ' into a used instance merges the two sets.
        Dim split() As String = Strings.Split(Einzel_Informationen, Trennzeichen)
        ' Apostrophes are restored per value only when the marker occurs somewhere in the input.
        ' Without the marker, the plain branch gives the same result without calling Replace.
        If Einzel_Informationen.Contains(Replace_Hochkomma) Then
            For Each s As String In split
                Dim index As Integer = s.IndexOf("=")
                ' The first "=" splits key from value, so a value may itself contain "="
                ' ("BEM=a=b" gives BEM with "a=b"). Segments with no "=", an empty key ("=5") or
                ' an empty value ("P1=") are skipped, which matches ToString, since it never
                ' writes empty values.
                If index > 0 AndAlso index < s.Length - 1 Then
                    _Werte(s.Substring(0, index)) = Wert_Replace_Sonderzeichen(s.Substring(index + 1), True)
                End If
            Next
        Else
            For Each s As String In split
                Dim index As Integer = s.IndexOf("=")
                If index > 0 AndAlso index < s.Length - 1 Then
                    _Werte(s.Substring(0, index)) = s.Substring(index + 1)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the non-empty entries as key=value in the dictionary's enumeration order, joined by
    ''' Trennzeichen, then masks every apostrophe in the whole result. For example, P1 = "7" and BEM
    ''' = "a'b" give "P1=7|-|BEM=arep(hk)b".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder()

        For Each Key As String In _Werte.Keys
            ' Only apostrophes are escaped, so a value must not contain Trennzeichen, because
            ' init_aus_String would read it as a segment break.
            If _Werte(Key) <> String.Empty Then
                sb.Append(If(sb.Length = 0, "", Trennzeichen) & Key & "=" & _Werte(Key))
            End If
        Next

        Return Wert_Replace_Sonderzeichen(sb.ToString(), False)
    End Function


    ''' <summary>
    ''' Ersetzt alle nötigen Sonderzeichen um mit Hochkomma in die SQL-Datenbank zu gelangen (Wichtig! Es kommen schon Hochkommata in den Punktnummern und Profilnamen vor oder auch nur im Bemerkungsfeld)
    ''' </summary>
    Private Shared Function Wert_Replace_Sonderzeichen(ByVal Wert As String, ByVal Einlesen As Boolean) As String
        ' Nothing becomes an empty string. Einlesen True turns the marker back into apostrophes
        ' and False masks apostrophes for storage, so text that already contains the marker comes
        ' back as an apostrophe after a round trip.
        If Wert Is Nothing Then Return String.Empty
        If Einlesen Then
            Return Wert.Replace(Replace_Hochkomma, "'")
        Else
            Return Wert.Replace("'", Replace_Hochkomma)
        End If
    End Function

    ''' <summary>
    ''' Writes the step through the database layer and keeps the returned ID. Any exception,
    ''' including a failed ID check or a PNR1 that Convert.ToDecimal rejects, is shown via
    ''' Fehlerdialog and returns False, even though the row may already be written by then.
    ''' </summary>
    Public Function Speichern(Optional ByVal SQL_Datenbankzugriff As SQL_Datenbankzugriff = Nothing) As Boolean
        Dim Transaktion As Boolean
        Try
            If gehört_zu_Berechnung_ID <= -1 Then
                Return False
            End If

            ' A supplied access object marks a transaction run by the caller for a whole
            ' calculation. In that case only the write happens and True is returned right after
            ' it, without the point-number update or the ID check; otherwise the global access
            ' object is used.
            If SQL_Datenbankzugriff Is Nothing Then
                SQL_Datenbankzugriff = Globale_Objekte.SQL_Datenbankzugriff
            Else
                Transaktion = True
            End If

            ID = SQL_Datenbankzugriff.setBerechnungsschritt(Me)

            If Transaktion Then
                'Berechnung eines Ganzen Ablaufes in einer Transaktion
                Return True
            End If

            Select Case Typ
                Case Berechnungsschritt.Typdefinitionen_BS.orthogonale_Kleinpunktberechnung, Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt, Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt, Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt, Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung, Berechnungsschritt.Typdefinitionen_BS.Mivimextion, Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen, Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen
                    ' With Punktcode_Index "0", PNR1 is compared with the Parameter entry for its
                    ' range and the larger is kept. For example, Parameter(0) = "1050" and PNR1 =
                    ' "1051" gives 1051 > 1050, so Parameter(0) becomes "1051"; PNR1 = "1049"
                    ' leaves it unchanged.
                    If hole_Wert(mögliche_Eigenschaften.Punktcode_Index) = "0" Then
                        'Höchsten Punkt Grenzen
                        Dim NEUBESTIMMUNG_hole_Wert As String = hole_Wert(mögliche_Eigenschaften.PNR1)
                        ' Dots become commas before Convert.ToDecimal, which uses the current
                        ' culture. The original string, not the decimal, is what gets stored in
                        ' Parameter.
                        Dim NEUBESTIMMUNG As Decimal = Convert.ToDecimal(NEUBESTIMMUNG_hole_Wert.Replace(".", ","))
                        Dim OA_Index As Integer = 0
                        ' Slot 0 is used unless the INI flag for separate number ranges is set; in
                        ' that case the step's Objektart value chooses the Parameter slot.
                        If CBool(MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.PNR_OA_Automatik_verschiedene_Nummernbereiche)) Then OA_Index = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(hole_Wert(mögliche_Eigenschaften.OA_Objektart))
                        If NEUBESTIMMUNG > Convert.ToDecimal(Globale_Objekte.Parameter(OA_Index).Replace(".", ",")) Then
                            Globale_Objekte.Parameter(OA_Index) = NEUBESTIMMUNG_hole_Wert
                        End If
                    End If
            End Select
            ' Reached only on the non-transaction path. An ID of -1 or less from
            ' setBerechnungsschritt becomes an exception, so it ends in the error dialog and
            ' False.
            If ID <= -1 Then Throw New IndexOutOfRangeException("ID < 0")
            Return True
        Catch ex As Exception
            Fehlerdialog(ex, "Berechnungsschritt konnte nicht gespeichert werden!")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row only when the step has an ID; an unsaved step (ID -1) returns True without
    ''' touching the database. ID is not reset afterwards, and failures are reported by Fehlerdialog
    ''' and return False.
    ''' </summary>
    Public Function Löschen(Optional ByVal SQL_Datenbankzugriff As SQL_Datenbankzugriff = Nothing) As Boolean
        Try
            If ID > -1 Then
                If SQL_Datenbankzugriff Is Nothing Then SQL_Datenbankzugriff = Globale_Objekte.SQL_Datenbankzugriff
                SQL_Datenbankzugriff.deleteBerechnungsschritt(ID)
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Berechnungsschritt konnte nicht gelöscht werden!")
            Return False
        End Try

        Return True
    End Function
End Class
