''' <summary>
''' Reads and writes program settings kept in the GEOINT section of GEOINT.ini under
''' Globale_Objekte.ParameterPfad, using the IniParser library. Each setting is addressed by an
''' INIWert member, and INI_Bezeichnung_ermitteln turns it into its key name in the file, its
''' default text and whether the value must pass IsNumeric. INI_Wert_lesen works out a value once
''' and keeps it in a shared cache. INI_Wert_schreiben changes the parsed data in memory, saves the
''' whole file and then empties that cache. Init must run before the section is touched, and it
''' parses the file only once per process, so later reads come from memory. A separate lazily built
''' list pairs Startcode and Art values taken from numbered Linienarten keys in the same section.
''' </summary>
Public NotInheritable Class GEOINT_INI

#Region "Zuordnung Zeichenart AutoCAD - G8L-Art"
    ''' <summary>
    ''' One pair read by the Linienstartcode_Linienart_Zuordnung property; both fields hold trimmed,
    ''' lower-cased text, so comparisons against them must lower-case the other side too.
    ''' </summary>
    Public Class cLinienstartcode_Linienart_Zuordnung
        Public Startcode As String = ""
        Public Art As String = ""
    End Class

    ''' <summary>
    ''' Stays Nothing until the first property read and is never set back by this class;
    ''' Reset_Dictionary and INI_Wert_schreiben leave it alone, so changed Linienarten keys show up
    ''' only in a new process.
    ''' </summary>
    Private Shared _Linienstartcode_Linienart_Zuordnung As List(Of cLinienstartcode_Linienart_Zuordnung)
    ''' <summary>
    ''' Builds the list on first access from the count key and the numbered Startcode/Art keys, then
    ''' returns the same list object on every later call.
    ''' </summary>
    Public Shared ReadOnly Property Linienstartcode_Linienart_Zuordnung As List(Of cLinienstartcode_Linienart_Zuordnung)
        Get
            If _Linienstartcode_Linienart_Zuordnung Is Nothing Then
                ' The list is assigned before anything is read, so every early Return below leaves
                ' an empty list in place that later calls return without reading the file again.
                _Linienstartcode_Linienart_Zuordnung = New List(Of cLinienstartcode_Linienart_Zuordnung)
                ' Init must come before the section is used, because _INISection_NorbeTia stays
                ' Nothing until the file has been parsed.
                Init()

                Dim Eintrag As IniParser.Model.KeyData
                Eintrag = _INISection_NorbeTia.GetKeyData("Linienarten_Anzahl_Startcodes")
                ' Without a count key, no numbered entries are read at all, even if
                ' Linienarten_Startcode1 and so on exist.
                If Eintrag Is Nothing Then Return _Linienstartcode_Linienart_Zuordnung
                Dim Anz As String = Eintrag.Value
                ' A blank or non-numeric count falls back to 5, so up to five numbered pairs are
                ' still looked for.
                If String.IsNullOrWhiteSpace(Anz) OrElse IsNumeric(Anz) = False Then
                    Anz = "5"
                End If

                ' Example: with Linienarten_Anzahl_Startcodes=3, the keys Linienarten_Startcode1
                ' to Linienarten_Startcode3 are tried. Any number whose Startcode key is absent is
                ' skipped, so gaps in the numbering are allowed.
                For i As Integer = 1 To CInt(Anz)
                    Eintrag = _INISection_NorbeTia.GetKeyData("Linienarten_Startcode" & i)
                    If Eintrag Is Nothing Then Continue For
                    Dim Startcode As String = Eintrag.Value
                    If Startcode Is Nothing Then Continue For
                    ' A missing Art key gives an empty Art; the entry is still added, as long as
                    ' the Startcode exists.
                    Dim Art As String = If(_INISection_NorbeTia.ContainsKey("Linienarten_Art" & i), _INISection_NorbeTia.Item("Linienarten_Art" & i), String.Empty)
                    If Art Is Nothing Then Art = String.Empty
                    Dim Zuordnung As New cLinienstartcode_Linienart_Zuordnung
                    ' Example: Startcode1 = " HK " and Art1 = "Zaun" give an entry with Startcode
                    ' "hk" and Art "zaun".
                    Zuordnung.Startcode = Startcode.Trim.ToLower
                    Zuordnung.Art = Art.Trim.ToLower

                    _Linienstartcode_Linienart_Zuordnung.Add(Zuordnung)
                Next

            End If

            Return _Linienstartcode_Linienart_Zuordnung
        End Get
    End Property
#End Region

#Region "INI"
    ''' <summary>
    ''' These member names exist only in the program. The text stored in the file is the key name
    ''' chosen in INI_Bezeichnung_ermitteln, which often differs, so renaming a member leaves
    ''' existing files valid, but changing a key name there does not.
    ''' </summary>
    Public Enum INIWert
        TPS1100_BR
        Grafik_Punkt_Maximalgröße
        Grafik_Text_Minimalgröße
        Grafik_Linie_Maximalbreite
        Trafo_RestVertArt
        Land
        PNR_Suchradius
        Beziehung_SY_BEM
        DB_Komprimieren_beim_Start
        Kanal_Prismenabstand
        Kanal_Fehlertoleranz
        Kanal_FehlerVerteilen
        Kanal_Kanalstabkonstante
        GPS_Abweichung_Epochen_max
        GPS_KQ_prüfen
        GPS_DOP_prüfen
        GPS_KQ_max
        GPS_DOP_max
        GPS_Elevationswinkel
        GPS_Höhe_Art
        GPS_Höhenoffset
        GPS_Messung_automatisch_beenden
        GPS_Messung_automatisch_beenden_Epochen
        Taste_SCROLLLOCK
        Taste_F1
        Taste_F2
        Taste_F3
        Taste_F4
        Taste_F5
        Taste_F6
        Taste_F7
        Taste_F8
        Taste_F9
        Taste_F10
        Taste_F11
        Taste_F12
        Erdradius
        Absteckung_PNR_Zuschlag
        PNR_Inkrement
        Vorwahl_Berechnung
        Vorwahl_Auswertung_MittelungPunktcodes
        GPS_LST
        Punktliste_GST_bzw_DES_anzeigen
        GST_Farbe1
        GST_Farbe1_Werte
        GST_Farbe2
        GST_Farbe2_Werte
        GST_Farbe3
        GST_Farbe3_Werte
        GST_Farbe4
        GST_Farbe4_Werte
        GST_Farbe5
        GST_Farbe5_Werte
        DES_Farbe1
        DES_Farbe1_Werte
        DES_Farbe2
        DES_Farbe2_Werte
        DES_Farbe3
        DES_Farbe3_Werte
        DES_Farbe4
        DES_Farbe4_Werte
        DES_Farbe5
        DES_Farbe5_Werte
        Auswahllisten_Auswahl_merken
        Linienarten_ZeichenArt_G8L_Standard
        Linienarten_ZeichenArt_G8L_AUTOGRAF_Flächen
        Linienarten_ZeichenArt_G8L_AUTOGRAF_Bäume
        PNR_Eingabefeld_Infotyp
        Lokaler_LST
        Linien_Hilfspunkte_StartPNR
        Linien_Hilfspunkte_GST
        Linien_Hilfspunkte_suchen
        Bildschirmtastatur_anzeigen
        Beschriftung_SY
        Beschriftung_ABM
        Beschriftung_DES
        Beschriftung_GST
        Codierung_erster_Standpunkt_örtlich
        Punktliste_GST_bzw_DES_anzeigen_Art
        Grafik_Farbe_anhand_DES
        Geoidundulation_SQLite_anbringen
        Grafik_Detailmodus_ab_n_Metern
        PNR_OA_Automatik_verschiedene_Nummernbereiche
        GPS_Punkte_sortiert_exportieren
        Punktcode_Kontrollpunkt_anbieten
        internes_GPS_Modul_nutzen
        Berechnungszoom_Umringsfaktor
        Datenaustausch_Kontrollpunkt_Prüfung
        ALRINOR_GS_Modem
        ALRINOR_GS18_Modem
        GPS_Logdatei_Koordinaten
        GPS_Nachmessen_max_Durchläufe
        GSI_StandardPrisma
        Tachymeter_SchnittstellenLog
        Tastenton_ausgeben
        TPSDK_Funk_COM_Port
        Grafik_Liniensortierung
        TPSDK_CheckIdMode
        Grafik_Punktauswahl_AltNeu
        ALRINOR_ATR_Modus
        TPSDK_ControllerInternet
        Messung_E_Winkel
        AUTOGRAF_SY_6
        AUTOGRAF_SY_31
        AUTOGRAF_SY_32
        AUTOGRAF_SY_81
        AUTOGRAF_SY_82
        AUTOGRAF_SY_83
        Tachymeter_COM_RTS
        Telemetrie_vom_Standpunkt
        Sicherung_Aktiv
        Sicherung_Verzeichnis
        Sicherung_Intervall
        GPS_Koordinatenkorrektur
        Tastatur_links
        Antennentest
        Antennentest_MinKQ
        Antennentest_Pause
        GPS_RefNetworkType
        GPS_Messungsverzögerung
        COM_alle_Ports_auflisten
        GPS_DummyModus
        Polar_DummyModus
        CSV_Format
        Controller_Disto
        Alrinor_StaticMode
        DORTATOR_DX_Standardprisma
        Fotos_übertragen
        Fotos_Qualität_Messung
        Fotos_Qualität_Projekt
        Absteckung_PNR_Zuschlag_Abfragen
        Hauptmenü_Kacheln
        GPS_Default_GST
        Polar_freier_Standpunkt_ohne_Ziele_immer_örtlich
        DORTATOR_GRIL_Referenzantenne
        SQL_Log
        GPS_Antennenhöhe_Fix_JaNein
        GPS_Antennenhöhe_Fix_Wert
        BRIMETO_Funk_extern
        BRIMETO_Funk_extern_Kanal
        BRIMETO_Funk_extern_NetzwerkID
        Absteckung_Antennenrichtung_ab_Entfernung
        GPS_Mittelung_VRS_prüfen
        GPS_Mittelung_Zeit_prüfen
        GPS_Mittelung_Zeit_prüfen_Minuten
        internes_GPS_COM_Port
        Kompasskorrektur
        GrafikAPI
        Absteckung_Punktcode
        GPS_schlechte_Epochen_verwerfen
        BRIMETO_Log
    End Enum
    ''' <summary>
    ''' Cache of values already worked out by INI_Wert_lesen, keyed by setting; it holds the
    ''' trimmed, checked value or the default, never the raw file text.
    ''' </summary>
    Private Shared _INI_Werte As New Dictionary(Of INIWert, String)
    ''' <summary>
    ''' Parser and parsed file contents, created once by Init and kept for the whole process. Every
    ''' write saves this whole in-memory object back to disk.
    ''' </summary>
    Private Shared _INIFile As IniParser.FileIniDataParser = Nothing, _INIData As IniParser.Model.IniData = Nothing
    ''' <summary>
    ''' The GEOINT section inside _INIData; all reads and writes of this class go through it.
    ''' </summary>
    Private Shared _INISection_NorbeTia As IniParser.Model.KeyDataCollection = Nothing

    ''' <summary>
    ''' Parses the file only the first time it runs, because later calls find _INIFile already set.
    ''' Changes made on disk by other programs after that are not seen.
    ''' </summary>
    Private Shared Sub Init()
        If _INIFile Is Nothing Then
            _INIFile = New IniParser.FileIniDataParser
            ' An empty file is created first so that ReadFile has a file to open on a fresh
            ' installation.
            If IO.File.Exists(INI_Pfad) = False Then IO.File.Create(INI_Pfad).Close()
            ' Section and key names are matched without regard to case, so "GPS_KQ_Prüfen" in code
            ' also finds "gps_kq_prüfen" in the file.
            _INIFile.Parser.Configuration.CaseInsensitive = True
            _INIData = _INIFile.ReadFile(INI_Pfad, System.Text.Encoding.UTF8)
            _INISection_NorbeTia = _INIData.Sections("GEOINT")
            ' If the section is missing, it is added and written to disk at once, then fetched
            ' again, so _INISection_NorbeTia refers to the section object that now lives inside
            ' _INIData.
            If _INISection_NorbeTia Is Nothing Then
                _INIData.Sections.AddSection("GEOINT")
                _INIFile.WriteFile(INI_Pfad, _INIData, System.Text.Encoding.UTF8)
                _INISection_NorbeTia = _INIData.Sections("GEOINT")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Computed on every access from Globale_Objekte.ParameterPfad, so the path follows that value.
    ''' The file is parsed only once, though.
    ''' </summary>
    Private Shared ReadOnly Property INI_Pfad As String
        Get
            Return IO.Path.Combine(Globale_Objekte.ParameterPfad, "GEOINT.ini")

        End Get
    End Property

    ''' <summary>
    ''' Empties the whole cache. The next INI_Wert_lesen for each setting works the value out again
    ''' from the in-memory data, not from a fresh parse of the file.
    ''' </summary>
    Public Shared Sub Reset_Dictionary()
        _INI_Werte.Clear()
    End Sub

    ''' <summary>
    ''' Passes Bez in the ByRef default slot, so Bez receives the default text. The key name
    ''' returned by INI_Bezeichnung_ermitteln is thrown away. Example: GPS_DOP_max gives "6,0".
    ''' </summary>
    Public Shared Function Defaultwert(INIWert As INIWert) As String
        Dim Bez As String = String.Empty
        Dim IsNumericBool As Boolean
        INI_Bezeichnung_ermitteln(INIWert, Bez, IsNumericBool)
        Return Bez
    End Function

    ''' <summary>
    ''' Returns the cached value if there is one. Otherwise it looks the key up, falls back to the
    ''' default when the key is absent or fails the numeric check, and caches the result.
    ''' </summary>
    Public Shared Function INI_Wert_lesen(INIWert As INIWert) As String
        Dim Value As String = String.Empty
        ' Once a value is in the cache, the file data is not consulted again for that setting
        ' until Reset_Dictionary runs.
        If _INI_Werte.TryGetValue(INIWert, Value) = False Then

            Dim Def As String = String.Empty
            Dim IsNumericBool As Boolean
            Dim Bez As String = INI_Bezeichnung_ermitteln(INIWert, Def, IsNumericBool)
            ' Value starts as the default, so if Init or the lookup throws, the default is what
            ' gets cached and returned.
            Value = Def

            Try
                Init()
                Dim KD As IniParser.Model.KeyData = _INISection_NorbeTia.GetKeyData(Bez)
                If KD IsNot Nothing Then
                    Value = KD.Value
                Else
                    Value = Def
                End If
                ' Whitespace around a stored value is removed on reading but not on writing.
                Value = Value.Trim
                ' Example: GPS_KQ_Max = "abc" in the file reads as "0,030", because that setting
                ' requires a numeric value. Settings without the check return any text unchanged.
                If IsNumericBool AndAlso IsNumeric(Value) = False Then Value = Def

            Catch ex As Exception
                ' After the error dialog, execution continues to the Add below, so the value
                ' present at that point is cached just like a normal result.
                Funktionen.Fehlerdialog(ex, "Fehler beim Lesen der " & IO.Path.GetFileName(INI_Pfad) & "!")
            End Try

            _INI_Werte.Add(INIWert, Value)

        End If

        Return Value

    End Function

    ''' <summary>
    ''' Stores a setting by changing the in-memory section and saving the whole file. A value equal
    ''' to the default is stored by deleting the key, so the file holds only settings that differ
    ''' from their defaults.
    ''' </summary>
    Public Shared Sub INI_Wert_schreiben(INIWert As INIWert, Inhalt As String)
        Try
            Dim Def As String = String.Empty
            Dim IsNumericBool As Boolean
            Dim Bez As String = String.Empty
            Bez = INI_Bezeichnung_ermitteln(INIWert, Def, IsNumericBool)
            ' Non-numeric input for a numeric setting is replaced by the default, which below
            ' causes the key to be removed rather than invalid text being saved.
            If IsNumericBool AndAlso IsNumeric(Inhalt) = False Then
                Inhalt = Def
            End If

            Init()
            Dim KD As IniParser.Model.KeyData = _INISection_NorbeTia.GetKeyData(Bez)
            ' This is an exact text comparison. Example: "0,03" for GPS_KQ_Max differs from the
            ' default "0,030" and is therefore written to the file.
            If Inhalt <> Def Then
                If KD IsNot Nothing Then
                    KD.Value = Inhalt
                    _INISection_NorbeTia.SetKeyData(KD)
                Else
                    _INISection_NorbeTia.AddKey(Bez, Inhalt)
                End If
            Else
                ' When the value equals the default and no key exists, nothing changes and no file
                ' write happens; the Finally block still clears the cache.
                If KD Is Nothing Then Exit Sub
                _INISection_NorbeTia.RemoveKey(Bez)
            End If

            ' Writes every section of _INIData, not just the changed key, in UTF-8.
            _INIFile.WriteFile(INI_Pfad, _INIData, System.Text.Encoding.UTF8)

        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Schreiben der " & IO.Path.GetFileName(INI_Pfad) & "!")
        Finally
            ' The entire cache is cleared, not just this setting, so every later read is worked
            ' out again from the updated in-memory data.
            Reset_Dictionary()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the key name for a setting and, through the ByRef parameters, its default text and
    ''' whether the value must pass IsNumeric. A member with no Case here returns an empty key name
    ''' and leaves Def and the flag as the caller passed them.
    ''' </summary>
    Private Shared Function INI_Bezeichnung_ermitteln(INIWert As INIWert, Optional ByRef Def As String = "", Optional ByRef IsNumeric_Prüfen As Boolean = False) As String
        Dim Bez As String = String.Empty
        Select Case INIWert
            Case GEOINT_INI.INIWert.Grafik_Punkt_Maximalgröße
                ' Defaults are stored as text, so callers convert them. Numeric ones are only
                ' checked with IsNumeric; no range or integer check is applied here.
                Bez = "Grafik_Punkt_Maximalgröße" : Def = "9" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Grafik_Text_Minimalgröße
                Bez = "Grafik_Text_Minimalgröße" : Def = "8" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Grafik_Linie_Maximalbreite
                Bez = "Grafik_Linie_Maximalbreite" : Def = "4" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.TPS1100_BR
                ' The key name in the file ("TPS1100_Baud") differs from the member name. Existing
                ' files depend on this exact text.
                Bez = "TPS1100_Baud" : Def = "9600" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Trafo_RestVertArt
                Bez = "TrafoRestVertArt" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Land
                Bez = "Land" : Def = "NW"
            Case GEOINT_INI.INIWert.PNR_Suchradius
                Bez = "PNR_Suchradius" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Beziehung_SY_BEM
                Bez = "Beziehung_SY_BEM" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.DB_Komprimieren_beim_Start
                Bez = "DB_Komprimieren" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Kanal_Fehlertoleranz
                Bez = "Kanal_Fehlertoleranz" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Kanal_FehlerVerteilen
                Bez = "Kanal_FehlerVerteilen" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Kanal_Kanalstabkonstante
                Bez = "Kanal_KonstanterAbstand" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Kanal_Prismenabstand
                Bez = "Kanal_Prismenabstand" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_KQ_prüfen
                ' A non-numeric setting has its default given as free text, and whatever text is
                ' stored is returned without any check.
                Bez = "GPS_KQ_Prüfen" : Def = "nur Pos."
            Case GEOINT_INI.INIWert.GPS_KQ_max
                ' Decimal defaults are written with a comma separator, as in "0,030". They pass
                ' the IsNumeric check under the current culture only if that culture accepts this
                ' form.
                Bez = "GPS_KQ_Max" : Def = "0,030" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_DOP_prüfen
                Bez = "GPS_DOP_Prüfen" : Def = "PDOP"
            Case GEOINT_INI.INIWert.GPS_DOP_max
                Bez = "GPS_DOP_Max" : Def = "6,0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Elevationswinkel
                Bez = "GPS_Elevationswinkel" : Def = "10" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Höhe_Art
                Bez = "GPS_Höhe_Art" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_SCROLLLOCK
                ' CStr on a Keys value gives its numeric code, so the default is a number that
                ' passes the IsNumeric check. For Keys.Scroll this is "145".
                Bez = "Taste_SCROLLLOCK" : Def = CStr(Keys.Scroll) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F1
                ' Example: Keys.F1 gives "112". A stored key code is therefore expected as a
                ' number, not as a key name such as "F1".
                Bez = "Taste_F1" : Def = CStr(Keys.F1) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F2
                Bez = "Taste_F2" : Def = CStr(Keys.F2) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F3
                Bez = "Taste_F3" : Def = CStr(Keys.F3) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F4
                Bez = "Taste_F4" : Def = CStr(Keys.F4) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F5
                Bez = "Taste_F5" : Def = CStr(Keys.F5) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F6
                Bez = "Taste_F6" : Def = CStr(Keys.F6) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F7
                Bez = "Taste_F7" : Def = CStr(Keys.F7) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F8
                Bez = "Taste_F8" : Def = CStr(Keys.F8) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F9
                Bez = "Taste_F9" : Def = CStr(Keys.F9) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F10
                Bez = "Taste_F10" : Def = CStr(Keys.F10) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F11
                Bez = "Taste_F11" : Def = CStr(Keys.F11) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Taste_F12
                Bez = "Taste_F12" : Def = CStr(Keys.F12) : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Höhenoffset
                Bez = "GPS_Höhenoffset" : Def = "0,000" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Messung_automatisch_beenden
                Bez = "GPS_Messung_beenden" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Messung_automatisch_beenden_Epochen
                Bez = "GPS_Messung_beenden_Epochen" : Def = "15" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Erdradius
                Bez = "Erdradius" : Def = "6382" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Absteckung_PNR_Zuschlag
                ' The default looks numeric, but the check is off, so any text stored for this key
                ' is returned unchanged.
                Bez = "Absteckung_PNR_Zuschlag" : Def = "0" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Absteckung_PNR_Zuschlag_Abfragen
                Bez = "Absteckung_PNR_Zuschlag_Abfragen" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.PNR_Inkrement
                Bez = "PNR_Inkrement" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Vorwahl_Berechnung
                Bez = "Vorwahl_Berechnung" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Vorwahl_Auswertung_MittelungPunktcodes
                Bez = "Vorwahl_Auswertung_MittelungPunktcodes" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_LST
                ' The check is off, so "489" is only a text default and non-numeric entries are
                ' accepted.
                Bez = "GPS_LST" : Def = "489" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Punktliste_GST_bzw_DES_anzeigen
                Bez = "Punktliste_GST_anzeigen" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Punktliste_GST_bzw_DES_anzeigen_Art
                Bez = "Punktliste_GST_anzeigen_Art" : Def = "GST" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GST_Farbe1
                ' Colour defaults are "R,G,B" byte triples built from the System.Drawing colours.
                ' Color.Green gives "0,128,0". There is no check on the stored format.
                Bez = "GST_Farbe1" : Def = CStr(Color.Green.R) & "," & CStr(Color.Green.G) & "," & CStr(Color.Green.B) : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GST_Farbe2
                ' Color.Orange gives "255,165,0"; Color.Red below gives "255,0,0" and Color.White
                ' "255,255,255".
                Bez = "GST_Farbe2" : Def = CStr(Color.Orange.R) & "," & CStr(Color.Orange.G) & "," & CStr(Color.Orange.B) : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GST_Farbe3
                Bez = "GST_Farbe3" : Def = CStr(Color.Red.R) & "," & CStr(Color.Red.G) & "," & CStr(Color.Red.B) : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GST_Farbe4
                Bez = "GST_Farbe4" : Def = CStr(Color.White.R) & "," & CStr(Color.White.G) & "," & CStr(Color.White.B) : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GST_Farbe5
                Bez = "GST_Farbe5" : Def = CStr(Color.White.R) & "," & CStr(Color.White.G) & "," & CStr(Color.White.B) : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GST_Farbe1_Werte
                ' The value list is free text, such as a range "0-2100" or a single value "2200",
                ' and is not validated here.
                Bez = "GST_Farbe1_Werte" : Def = "0-2100" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GST_Farbe2_Werte
                Bez = "GST_Farbe2_Werte" : Def = "2200" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GST_Farbe3_Werte
                Bez = "GST_Farbe3_Werte" : Def = "2300" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GST_Farbe4_Werte
                Bez = "GST_Farbe4_Werte" : Def = "3000-9999" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GST_Farbe5_Werte
                ' An empty default means the key is removed from the file whenever an empty value
                ' is written.
                Bez = "GST_Farbe5_Werte" : Def = "" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.DES_Farbe1
                Bez = "DES_Farbe1" : Def = CStr(Color.Green.R) & "," & CStr(Color.Green.G) & "," & CStr(Color.Green.B) : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.DES_Farbe2
                Bez = "DES_Farbe2" : Def = CStr(Color.Orange.R) & "," & CStr(Color.Orange.G) & "," & CStr(Color.Orange.B) : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.DES_Farbe3
                Bez = "DES_Farbe3" : Def = CStr(Color.Red.R) & "," & CStr(Color.Red.G) & "," & CStr(Color.Red.B) : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.DES_Farbe4
                Bez = "DES_Farbe4" : Def = CStr(Color.White.R) & "," & CStr(Color.White.G) & "," & CStr(Color.White.B) : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.DES_Farbe5
                Bez = "DES_Farbe5" : Def = CStr(Color.White.R) & "," & CStr(Color.White.G) & "," & CStr(Color.White.B) : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.DES_Farbe1_Werte
                ' All DES value lists default to empty, so none of them are present in a new file.
                Bez = "DES_Farbe1_Werte" : Def = "" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.DES_Farbe2_Werte
                Bez = "DES_Farbe2_Werte" : Def = "" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.DES_Farbe3_Werte
                Bez = "DES_Farbe3_Werte" : Def = "" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.DES_Farbe4_Werte
                Bez = "DES_Farbe4_Werte" : Def = "" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.DES_Farbe5_Werte
                Bez = "DES_Farbe5_Werte" : Def = "" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Auswahllisten_Auswahl_merken
                Bez = "Auswahllisten_Auswahl_merken" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Linienarten_ZeichenArt_G8L_Standard
                ' These three defaults are empty text. They are separate keys from the numbered
                ' Linienarten_Startcode/Art pairs that the list property reads.
                Bez = "Linienarten_Art_Standard" : Def = "" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Linienarten_ZeichenArt_G8L_AUTOGRAF_Flächen
                Bez = "Linienarten_Art_AUTOGRAF_Flächen" : Def = "" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Linienarten_ZeichenArt_G8L_AUTOGRAF_Bäume
                Bez = "Linienarten_Art_AUTOGRAF_Bäume" : Def = "" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.PNR_Eingabefeld_Infotyp
                Bez = "Punktfelder_Infotyp" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Lokaler_LST
                ' The check is off, so "-00" is kept as text and is not read as a number.
                Bez = "Lokaler_LST" : Def = "-00" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Linien_Hilfspunkte_StartPNR
                Bez = "Linien_Hilfspunkte_StartPNR" : Def = "700000" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Linien_Hilfspunkte_GST
                Bez = "Linien_Hilfspunkte_GST" : Def = "9998" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Linien_Hilfspunkte_suchen
                Bez = "Linien_Hilfspunkte_Suchen" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Bildschirmtastatur_anzeigen
                Bez = "Bildschirmtastatur_anzeigen" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Beschriftung_SY
                ' The ampersand is part of the stored default text and is returned as is.
                Bez = "Beschriftung_SY" : Def = "S&Y:" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Beschriftung_ABM
                Bez = "Beschriftung_ABM" : Def = "AB&M:" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Beschriftung_GST
                Bez = "Beschriftung_GST" : Def = "GS&T:" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Beschriftung_DES
                Bez = "Beschriftung_DES" : Def = "&DES:" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Codierung_erster_Standpunkt_örtlich
                Bez = "Codierung_erster_Standpunkt_örtlich" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Grafik_Farbe_anhand_DES
                Bez = "Grafik_Farbe_anhand_DES" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Geoidundulation_SQLite_anbringen
                Bez = "Geoidundulation_SQLite_anbringen" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Grafik_Detailmodus_ab_n_Metern
                Bez = "Grafik_Detailmodus_ab_n_Metern" : Def = "1000" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.PNR_OA_Automatik_verschiedene_Nummernbereiche
                Bez = "PNR_OA_verschiedene_Nummernbereiche" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Punkte_sortiert_exportieren
                Bez = "GPS_PunkteSortiertExportieren" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Punktcode_Kontrollpunkt_anbieten
                Bez = "Kontrollpunkt_anbieten" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.internes_GPS_Modul_nutzen
                Bez = "GPS_internes_Modul_nutzen" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Berechnungszoom_Umringsfaktor
                Bez = "Grafik_Umringfaktor" : Def = "1,75" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Abweichung_Epochen_max
                Bez = "GPS_Abweichung_Epochen_Max" : Def = "0,030" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Datenaustausch_Kontrollpunkt_Prüfung
                Bez = "Datenaustausch_Kontrollpunkt_Prüfung" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.ALRINOR_GS_Modem
                ' String.Empty default: writing an empty value removes the key, and reading a
                ' missing key returns empty text.
                Bez = "Alrinor_GS_Modem" : Def = String.Empty : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.ALRINOR_GS18_Modem
                Bez = "Alrinor_GS18_Modem" : Def = String.Empty : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GPS_Logdatei_Koordinaten
                Bez = "GPS_Logdatei_Koordinaten" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Nachmessen_max_Durchläufe
                Bez = "GPS_Nachmessen_max_Durchläufe" : Def = "3" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GSI_StandardPrisma
                Bez = "GSI_StdPrisma" : Def = "-1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Tachymeter_SchnittstellenLog
                Bez = "Tachymeter_Logdatei" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Tastenton_ausgeben
                Bez = "Tastenton_ausgeben" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.TPSDK_Funk_COM_Port
                Bez = "Funk_COM_Port" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Grafik_Liniensortierung
                Bez = "Liniensortierung" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.TPSDK_CheckIdMode
                Bez = "Brimeto_CheckIDMode" : Def = "2" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Grafik_Punktauswahl_AltNeu
                Bez = "Grafik_Punktauswahl_AltNeu" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.ALRINOR_ATR_Modus
                Bez = "ALRINOR_ATR" : Def = "2" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.TPSDK_ControllerInternet
                Bez = "Brimeto_ControllerInternet" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Messung_E_Winkel
                Bez = "Messung_E_Winkel" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.AUTOGRAF_SY_6
                Bez = "AUTOGRAF_SY_6" : Def = "6" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.AUTOGRAF_SY_31
                Bez = "AUTOGRAF_SY_31" : Def = "31" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.AUTOGRAF_SY_32
                Bez = "AUTOGRAF_SY_32" : Def = "32" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.AUTOGRAF_SY_81
                Bez = "AUTOGRAF_SY_81" : Def = "81" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.AUTOGRAF_SY_82
                Bez = "AUTOGRAF_SY_82" : Def = "82" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.AUTOGRAF_SY_83
                Bez = "AUTOGRAF_SY_83" : Def = "83" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Tachymeter_COM_RTS
                Bez = "TACHY_COM_RTS" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Telemetrie_vom_Standpunkt
                Bez = "Telemetrie_vom_Standpunkt" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Sicherung_Aktiv
                Bez = "Sicherung_Aktiv" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Sicherung_Verzeichnis
                Bez = "Sicherung_Verzeichnis" : Def = String.Empty : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Sicherung_Intervall
                Bez = "Sicherung_Intervall" : Def = "5" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Koordinatenkorrektur
                Bez = "GPS_Koordinatenkorrektur" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Tastatur_links
                Bez = "Tastatur_links" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Antennentest
                Bez = "Antennentest" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Antennentest_MinKQ
                Bez = "Antennentest_MinKQ" : Def = "0,05" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Antennentest_Pause
                Bez = "Antennentest_Pause" : Def = "5" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_RefNetworkType
                Bez = "GPS_RefNetworkType" : Def = "" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.GPS_Messungsverzögerung
                Bez = "GPS_Messungsverzögerung" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.COM_alle_Ports_auflisten
                Bez = "COM_alle_Ports_auflisten" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_DummyModus
                Bez = "GPS_Dummymodus" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Polar_DummyModus
                Bez = "Polar_Dummymodus" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.CSV_Format
                ' Comma-separated list of field names, stored and returned as a single unchecked
                ' string.
                Bez = "CSV_Format" : Def = "PNR,Y,X,Z,SY,LST,HST,GST" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Controller_Disto
                Bez = "Controller_Disto" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Alrinor_StaticMode
                Bez = "Alrinor_StaticMode" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.DORTATOR_DX_Standardprisma
                Bez = "DORTATOR_DX_Standardprisma" : Def = String.Empty : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Fotos_übertragen
                Bez = "Fotos_übertragen" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Fotos_Qualität_Messung
                Bez = "Foto_Qualität_Messung" : Def = "80" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Fotos_Qualität_Projekt
                Bez = "Foto_Qualität_Projekt" : Def = "80" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Hauptmenü_Kacheln
                Bez = "Hauptmenü_Kacheln" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Default_GST
                ' The check is off, so any text is accepted for this key.
                Bez = "GPS_Default_GST" : Def = "2100" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Polar_freier_Standpunkt_ohne_Ziele_immer_örtlich
                Bez = "Standpunkt_ohne_Ziele_immer_örtlich" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.DORTATOR_GRIL_Referenzantenne
                Bez = "DORTATOR_RefAnt" : Def = String.Empty : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.SQL_Log
                Bez = "SQL_Log" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Antennenhöhe_Fix_JaNein
                Bez = "GPS_AH_Fix" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Antennenhöhe_Fix_Wert
                Bez = "GPS_AH" : Def = "2,000" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.BRIMETO_Funk_extern
                Bez = "Brimeto_Funk_extern" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.BRIMETO_Funk_extern_Kanal
                Bez = "Brimeto_Funk_extern_Kanal" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.BRIMETO_Funk_extern_NetzwerkID
                Bez = "Brimeto_Funk_extern_NetzwerkID" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Absteckung_Antennenrichtung_ab_Entfernung
                Bez = "Absteckung_Antennenrichtung_ab_Entfernung" : Def = "0,5" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Mittelung_VRS_prüfen
                Bez = "GPS_Mittelung_VRS" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Mittelung_Zeit_prüfen
                Bez = "GPS_Mittelung_Zeit" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_Mittelung_Zeit_prüfen_Minuten
                Bez = "GPS_Mittelung_ZeitMinuten" : Def = "30" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.internes_GPS_COM_Port
                ' The default "5" is not checked as a number, unlike Funk_COM_Port above, which is
                ' checked.
                Bez = "internes_GPS_COM_Port" : Def = "5" : IsNumeric_Prüfen = False
            Case GEOINT_INI.INIWert.Kompasskorrektur
                Bez = "Kompasskorrektur" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GrafikAPI
                Bez = "Grafik_API" : Def = "1" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.Absteckung_Punktcode
                Bez = "Absteckung_Punktcode" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.GPS_schlechte_Epochen_verwerfen
                Bez = "GPS_schlechte_Epochen_verwerfen" : Def = "0" : IsNumeric_Prüfen = True
            Case GEOINT_INI.INIWert.BRIMETO_Log
                Bez = "Brimeto_Log" : Def = "0" : IsNumeric_Prüfen = True

        End Select

        ' The key name is returned, while the default and the check flag reach the caller only
        ' through the ByRef parameters.
        Return Bez

    End Function
#End Region

End Class
