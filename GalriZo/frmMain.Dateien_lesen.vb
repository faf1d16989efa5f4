' Loads the program's settings at startup into fields and form controls. LeseDateien first
' deserializes twelve XML lists in parallel, one list field per file. It then runs the drive
' listing, the G8L line-type read, the GST combobox fill and the GEOINT.INI read, each in its own
' Try so that one failing stage does not stop the later ones. It finishes by refreshing the data
' bindings and clearing Dirty. Lese_GEOINT_ini pushes INI values into the controls and uses
' Combobox_suche_Wert to select combobox entries by text or value.
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports System.Xml
Imports Ixritra.Funktionen
Imports Nini.Config
Imports Nini.INI
Imports System.IO
Imports GalriZo.frmCodeproduktion

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    Private Sub LeseDateien()

        'XML Dateien
        Try
            ' Parallel.For treats its upper bound as exclusive, so i runs from 1 to 12, one Case
            ' per XML file. Each iteration writes only its own field, so iterations share no
            ' target. Exceptions from the iterations come back together as one AggregateException,
            ' which the single Catch below reports once. Lists whose iterations had already
            ' finished stay loaded.
            Parallel.For(1, 13, Sub(i)
                                    Select Case i
                                        Case 1
                                            'Lagestati öffnen
                                            If File.Exists(_lokal_LST_xml) Then
                                                ' A present file replaces the field with a newly
                                                ' deserialized list rather than filling the existing
                                                ' one. DirectCast needs the returned object to
                                                ' really be a List(Of StandardWert); anything else
                                                ' raises InvalidCastException and ends in the Catch.
                                                _Lagestati = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.StandardWert)), _lokal_LST_xml), List(Of frmMain.StandardWert))
                                            Else
                                                ' With no file, the existing list object is kept but
                                                ' emptied, so earlier references to it now see an
                                                ' empty list. Clear needs the field to already hold
                                                ' a list; if it is Nothing the call throws and lands
                                                ' in the Catch.
                                                _Lagestati.Clear()
                                            End If
                                        Case 2
                                            'Höhenstati öffnen
                                            If File.Exists(_lokal_HST_xml) Then
                                                _Höhenstati = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.Höhenstatus)), _lokal_HST_xml), List(Of frmMain.Höhenstatus))
                                            Else
                                                _Höhenstati.Clear()
                                            End If
                                        Case 3
                                            'Symbolcodes
                                            If File.Exists(_lokal_SY_xml) Then
                                                _Symbolcodes = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.Symbolcode)), _lokal_SY_xml), List(Of frmMain.Symbolcode))
                                            Else
                                                _Symbolcodes.Clear()
                                            End If
                                        Case 4
                                            'Reflektorhöhen öffnen
                                            If File.Exists(_lokal_RH_xml) Then
                                                _Reflektorhöhen = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.Reflektorhoehe)), _lokal_RH_xml), List(Of frmMain.Reflektorhoehe))
                                            Else
                                                _Reflektorhöhen.Clear()
                                            End If
                                        Case 5
                                            'Prismen
                                            If File.Exists(_lokal_Prismen_xml) Then
                                                _Prismen = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.Prisma)), _lokal_Prismen_xml), List(Of frmMain.Prisma))
                                            Else
                                                _Prismen.Clear()
                                            End If
                                        Case 6
                                            'Abmarkungsarten
                                            If File.Exists(_lokal_ABM_xml) Then
                                                _Abmarkungsarten = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.Abmarkungsart)), _lokal_ABM_xml), List(Of frmMain.Abmarkungsart))
                                            Else
                                                _Abmarkungsarten.Clear()
                                            End If
                                        Case 7
                                            'DES öffnen
                                            If File.Exists(_lokal_DES_xml) Then
                                                _Herkuenfte = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.Herkunft)), _lokal_DES_xml), List(Of frmMain.Herkunft))
                                            Else
                                                _Herkuenfte.Clear()
                                            End If
                                        Case 8
                                            'GST öffnen
                                            If File.Exists(_lokal_GST_xml) Then
                                                _Genauigkeitsstufen = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.Genauigkeitsstufe)), _lokal_GST_xml), List(Of frmMain.Genauigkeitsstufe))
                                            Else
                                                _Genauigkeitsstufen.Clear()
                                            End If
                                        Case 9
                                            'KST öffnen
                                            If File.Exists(_lokal_KST_xml) Then
                                                _Koordinatenstatus = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.EinKoordinatenstatus)), _lokal_KST_xml), List(Of frmMain.EinKoordinatenstatus))
                                            Else
                                                _Koordinatenstatus.Clear()
                                            End If
                                        Case 10
                                            'Bemerkungen lesen
                                            If File.Exists(_lokal_Bemerkungen_xml) Then
                                                _Bemerkungen = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.Bemerkung)), _lokal_Bemerkungen_xml), List(Of frmMain.Bemerkung))
                                            Else
                                                _Bemerkungen.Clear()
                                            End If
                                        Case 11
                                            'Meßstapel lesen
                                            If File.Exists(_lokal_Meßstapel_xml) Then
                                                _Meßstapel = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.Meßstapel)), _lokal_Meßstapel_xml), List(Of frmMain.Meßstapel))
                                            Else
                                                _Meßstapel.Clear()
                                            End If
                                        Case 12
                                            'Exzentren öffnen
                                            If File.Exists(_lokal_Exzentren_xml) Then
                                                _Exzentren = DirectCast(DeSerialisiereObjekt_XML(GetType(List(Of frmMain.Exzentrum)), _lokal_Exzentren_xml), List(Of frmMain.Exzentrum))
                                            Else
                                                _Exzentren.Clear()
                                            End If
                                    End Select
                                End Sub)
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Laden der XML-Einstellungsdateien!")
        End Try


        'Sicherungslaufwerke auflisten
        Try
            ' The method called here returns at once, so this Try has nothing to catch from it.
            Call Sicherungslaufwerke_auflisten()
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Ermitteln der Sicherungslaufwerke auf dem Datenspeicher!")
        End Try

        'G8L Linienarten in die Listen schreiben
        Try
            ' This runs before Lese_GEOINT_ini, which checks saved line types against
            ' cLinienart.Items and the line-type comboboxes' item counts. When those are empty,
            ' saved line types are blanked or their selection is skipped.
            Call Lese_G8L_Linienarten()
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Auswerten der G8L - Linienartendatei!")
        End Try

        'GEOINT.INI Daten lesen
        Try
            ' Both calls share one Try, so an exception while filling the GST combobox also skips
            ' the whole INI read.
            Call Combobox_GST_befüllen()
            Call Lese_GEOINT_ini(_lokal_GEOINT_ini)
        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Auswerten der GEOINT.INI! Parameter konnten nicht geladen werden.")
        End Try

        'Aktualisiere Daten
        Call Update_DataBindings()
        ' Cleared after the bindings update, so the values just loaded count as the unchanged
        ' state and not as user edits.
        Dirty = False

    End Sub

    ''' <summary>
    ''' The body only returns, so the drive list is left as it is. Lese_GEOINT_ini still sets
    ''' cmbSicherungslaufwerk.SelectedIndex to 0 on the non-tablet path.
    ''' </summary>
    Private Sub Sicherungslaufwerke_auflisten()
        Return

    End Sub

    ''' <summary>
    ''' Selects the first item whose trimmed, lower-cased text equals Wert. If SelectedIndex is
    ''' still -1 after that, it does a second pass over the items' Value.ToString. The value pass is
    ''' skipped when the combobox already had a selection before the call, so callers that preset
    ''' index 0 get text matching only, with index 0 kept when nothing matches. Nothing leaves the
    ''' selection unchanged, and any exception is swallowed.
    ''' </summary>
    Private Sub Combobox_suche_Wert(ByRef cmb As Janus.Windows.EditControls.UIComboBox, Wert As String)
        Try
            'Wert suchen in der Beschreibung
            If Wert Is Nothing Then Exit Sub
            ' Normalising once here lets both passes compare case-insensitively and ignore
            ' surrounding blanks. An empty Wert matches only an item whose text or value is blank.
            Wert = Wert.Trim.ToLower

            For i As Integer = 0 To cmb.Items.Count - 1
                If cmb.Items(i).Text.Trim.ToLower = Wert Then
                    cmb.SelectedIndex = i
                    Exit For
                End If
            Next
            ' Example: with index preset to -1 and Wert "2100", an item with text "GST 2100" but
            ' value 2100 is found only by this second pass.
            If cmb.SelectedIndex = -1 Then
                For i As Integer = 0 To cmb.Items.Count - 1
                    If cmb.Items(i).Value IsNot Nothing AndAlso cmb.Items(i).Value.ToString.Trim.ToLower = Wert Then
                        cmb.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads every setting through Lese_INI_Wert, passing a key and a default string, and writes
    ''' the result into a control. All reads share one Try, so a single unparsable value, such as
    ''' non-numeric text under CInt or CDec, stops every setting after it from being applied.
    ''' </summary>
    Private Sub Lese_GEOINT_ini(Pfad As String)
        Try


            'Lese_INI öffnen
            Dim G8L_ini As New IniConfigSource

            If File.Exists(Pfad) Then
                ' A missing file is not an error here; nothing is loaded, and every later read
                ' works against an empty source.
                G8L_ini.Load(Pfad) 'Pfad
            End If

            'Groß - Kleinschreibung ignorieren
            G8L_ini.CaseSensitive = False
            '----------------------------------
            'Grafikparameter______
            txtPunktMaximalgröße.Value = CDec(Lese_INI_Wert(G8L_ini, "Grafik_Punkt_Maximalgröße", "9", True))
            ' CDec parses with the current culture. Defaults such as "1,75" or "0,030" therefore
            ' expect a comma as the decimal separator, and stored values must use the same format.
            txtTextMinimalgröße.Value = CDec(Lese_INI_Wert(G8L_ini, "Grafik_Text_Minimalgröße", "8", True))
            txtLinieMaximalbreite.Value = CDec(Lese_INI_Wert(G8L_ini, "Grafik_Linie_Maximalbreite", "4", True))
            ' Only the exact string "1" checks the box; any other value, including an empty one,
            ' leaves it unchecked.
            chkGrafik_Farbe_anhand_DES.Checked = (Lese_INI_Wert(G8L_ini, "Grafik_Farbe_anhand_DES", "0", True) = "1")
            txtGrafik_Details.Value = CDec(Lese_INI_Wert(G8L_ini, "Grafik_Detailmodus_ab_n_Metern", "200", True))
            txtGrafik_Umringsfaktor_Berechnungszoom.Value = CDec(Lese_INI_Wert(G8L_ini, "Grafik_Umringfaktor", "1,75", True))
            ' These keys store the combobox index itself, converted with CInt. Example: "1" for
            ' Grafik_API selects the second entry.
            cmbGrafik_Punktauswahl_AltNeu.SelectedIndex = CInt(Lese_INI_Wert(G8L_ini, "Grafik_Punktauswahl_AltNeu", "0", True))

            cmbGrafik_Schnittstelle.SelectedIndex = CInt(Lese_INI_Wert(G8L_ini, "Grafik_API", "1", True))

            cmbArtDerRestklaffenverteilung.SelectedIndex = CInt(Lese_INI_Wert(G8L_ini, "TrafoRestVertArt", "0", True))
            '----------------------------------
            'Landesansichten______
            Combobox_suche_Wert(cmbBundesland, Lese_INI_Wert(G8L_ini, "Land", "NW", False))
            '----------------------------------
            'Erweiteres
            txtPNRSuchradius.Value = CDec(Lese_INI_Wert(G8L_ini, "PNR_Suchradius", "1", True))

            txtErdradius.Value = CDec(Lese_INI_Wert(G8L_ini, "Erdradius", "6382", True))

            cmbBeziehung_SY_BEM.SelectedIndex = CInt(Lese_INI_Wert(G8L_ini, "Beziehung_SY_BEM", "0", True))

            chkDatenbankenKomprimieren.Checked = (Lese_INI_Wert(G8L_ini, "DB_Komprimieren", "0", True) = "1")
            txtPNR_Inkrement.Value = CDec(Lese_INI_Wert(G8L_ini, "PNR_Inkrement", "1", True))


            cmbVorwahlBerechnung.SelectedIndex = CInt(Lese_INI_Wert(G8L_ini, "Vorwahl_Berechnung", "0", True))
            chkAuswahllisten_Auswahl_merken.Checked = (Lese_INI_Wert(G8L_ini, "Auswahllisten_Auswahl_merken", "1", True) = "1")
            chkPNR_OA_Automatik_je_Objektart.Checked = (Lese_INI_Wert(G8L_ini, "PNR_OA_verschiedene_Nummernbereiche", "0", True) = "1")
            chkKontrollpunkt_anbieten.Checked = (Lese_INI_Wert(G8L_ini, "Kontrollpunkt_anbieten", "0", True) = "1")

            chkDatenaustausch_Kontrollpunkt_Prüfung.Checked = (Lese_INI_Wert(G8L_ini, "Datenaustausch_Kontrollpunkt_Prüfung", "1", True) = "1")

            chkInternesGPSnutzen.Checked = (Lese_INI_Wert(G8L_ini, "GPS_internes_Modul_nutzen", "1", True) = "1")
            chkPunktliste_GST_anzeigen.Checked = (Lese_INI_Wert(G8L_ini, "Punktliste_GST_anzeigen", "1", True) = "1")
            Combobox_suche_Wert(cmbPunktliste_GST_anzeigen, Lese_INI_Wert(G8L_ini, "Punktliste_GST_anzeigen_Art", "GST", False))

            ' The same key drives both controls. Example: "3" checks the box and selects index 2;
            ' "0" unchecks it and keeps index 0. A non-numeric value checks the box (it is not
            ' "0") but leaves index 0, because TryParse fails.
            chkPNRFelder_GST_anzeigen.Checked = (Lese_INI_Wert(G8L_ini, "Punktfelder_Infotyp", "0", True) <> "0")
            cmbPNRFelder_GST_anzeigen.SelectedIndex = 0
            Dim INT_PNRFelder_GST_anzeigen As Integer
            If Integer.TryParse(Lese_INI_Wert(G8L_ini, "Punktfelder_Infotyp", "0", True), INT_PNRFelder_GST_anzeigen) Then
                If INT_PNRFelder_GST_anzeigen > 0 Then
                    Try
                        ' If the stored number is larger than the entry count, the assignment
                        ' throws and the inner Catch falls back to index 0 instead of aborting the
                        ' rest of the INI read.
                        cmbPNRFelder_GST_anzeigen.SelectedIndex = INT_PNRFelder_GST_anzeigen - 1
                    Catch ex As Exception
                        cmbPNRFelder_GST_anzeigen.SelectedIndex = 0
                    End Try
                End If

            End If

            chkProjekteSichern.Checked = (Lese_INI_Wert(G8L_ini, "Sicherung_Aktiv", "0", True) <> "0")
            ' The INI state is copied into a field so it stays available apart from later changes
            ' to the checkbox.
            _Sicherung_in_INI_eingestellt = chkProjekteSichern.Checked

            ' The tablet build keeps the backup target as free text. Otherwise it is chosen from
            ' the drive combobox, preset to index 0, so an unknown directory keeps the first drive
            ' and only text matching is tried.
            If Tablet_Version Then
                txtSicherungsverzeichnis.Text = Lese_INI_Wert(G8L_ini, "Sicherung_Verzeichnis", String.Empty, False)
            Else
                cmbSicherungslaufwerk.SelectedIndex = 0
                Combobox_suche_Wert(cmbSicherungslaufwerk, Lese_INI_Wert(G8L_ini, "Sicherung_Verzeichnis", String.Empty, False))
            End If
            ' The stored minutes map to an index: "10" gives 1, "20" gives 2, and anything else,
            ' including the default "5", gives 0.
            Select Case Lese_INI_Wert(G8L_ini, "Sicherung_Intervall", "5", True)
                Case "10"
                    cmbSicherungsintervall.SelectedIndex = 1
                Case "20"
                    cmbSicherungsintervall.SelectedIndex = 2
                Case Else
                    cmbSicherungsintervall.SelectedIndex = 0
            End Select

            txtKanal_Prismenabstand.Value = CDec(Lese_INI_Wert(G8L_ini, "Kanal_Prismenabstand", "1", True))

            txtKanal_Fehlertoleranz.Value = CDec(Lese_INI_Wert(G8L_ini, "Kanal_Fehlertoleranz", "0", True))

            txtKanal_KonstanterAbstand.Value = CDec(Lese_INI_Wert(G8L_ini, "Kanal_KonstanterAbstand", "0", True))

            ' IIf with CBool gives the same result as the plain "= "1"" comparisons above.
            chkKanal_FehlerVerteilen.Checked = CBool(IIf(Lese_INI_Wert(G8L_ini, "Kanal_FehlerVerteilen", "1", True) = "1", True, False))

            txtAbsteckung_PNR_Zuschlag.Text = Lese_INI_Wert(G8L_ini, "Absteckung_PNR_Zuschlag", "0", False)
            chkAbsteckung_PNR_ZuschlagAbfragen.Checked = CBool(IIf(Lese_INI_Wert(G8L_ini, "Absteckung_PNR_Zuschlag_Abfragen", "0", True) = "1", True, False))

            ' Cleared to -1 first so Combobox_suche_Wert can also try item values, and so a code
            ' with no match leaves nothing selected.
            cmbAbsteckungPunktcode.SelectedIndex = -1
            Combobox_suche_Wert(cmbAbsteckungPunktcode, Lese_INI_Wert(G8L_ini, "Absteckung_Punktcode", "0", True))
            '----------------------------------
            'Neue Parameter
            '----------------------------------
            Combobox_suche_Wert(cmbGPS_Kontrolle_Qualität, Lese_INI_Wert(G8L_ini, "GPS_KQ_Prüfen", "nur Pos.", False))
            Combobox_suche_Wert(cmbGPS_Kontrolle_DOP, Lese_INI_Wert(G8L_ini, "GPS_DOP_Prüfen", "PDOP", False))
            txtGPS_Kontrolle_KQ.Value = CDec(Lese_INI_Wert(G8L_ini, "GPS_KQ_Max", "0,030", True))
            txtGPS_Kontrolle_DOP.Value = CDec(Lese_INI_Wert(G8L_ini, "GPS_DOP_Max", "6,0", True))
            txtGPS_Elevationsmaske.Value = CDec(Lese_INI_Wert(G8L_ini, "GPS_Elevationswinkel", "10", True))
            txtGPS_Höhenoffset.Value = CDec(Lese_INI_Wert(G8L_ini, "GPS_Höhenoffset", "0,000", True))
            chkGPS_Messung_automatisch_beenden.Checked = (Lese_INI_Wert(G8L_ini, "GPS_Messung_beenden", "1", True) = "1")
            txtGPS_Messung_automatisch_beenden_Epochen.Value = CDec(Lese_INI_Wert(G8L_ini, "GPS_Messung_beenden_Epochen", "15", True))
            chkGPS_PunkteSortiertExportieren.Checked = (Lese_INI_Wert(G8L_ini, "GPS_PunkteSortiertExportieren", "0", True) = "1")
            txtGPS_Messung_Messungsverzögerung.Value = CDec(Lese_INI_Wert(G8L_ini, "GPS_Messungsverzögerung", "0,0", True))
            chkGPS_Messung_schlechte_Epochen_verwerfen.Checked = (Lese_INI_Wert(G8L_ini, "GPS_schlechte_Epochen_verwerfen", "0", True) = "1")
            txtGPS_Nachmessung_Anzahl.Value = CDec(Lese_INI_Wert(G8L_ini, "GPS_Nachmessen_max_Durchläufe", "3", True))
            txtGPS_Einzelmessung_im_Durchmesser.Value = CDec(Lese_INI_Wert(G8L_ini, "GPS_Abweichung_Epochen_Max", "0,030", True))
            Combobox_suche_Wert(cmbGPS_DefaultGST, Lese_INI_Wert(G8L_ini, "GPS_Default_GST", "2100", False))

            txtGPS_Antennenhöhe_Fix.Value = CDec(Lese_INI_Wert(G8L_ini, "GPS_AH", "2,000", True))
            chkGPS_Antennenhöhe_Fix.Checked = CBool(IIf(Lese_INI_Wert(G8L_ini, "GPS_AH_Fix", "0", True) = "1", True, False))

            chkGPS_Mittelung_VRS.Checked = (Lese_INI_Wert(G8L_ini, "GPS_Mittelung_VRS", "0", True) = "1")
            chkGPS_Mittelung_ZeitlicherAbstand.Checked = (Lese_INI_Wert(G8L_ini, "GPS_Mittelung_Zeit", "0", True) = "1")
            txtGPS_Mittelung_ZeitlicherAbstand.Value = CDec(Lese_INI_Wert(G8L_ini, "GPS_Mittelung_ZeitMinuten", "30", True))

            tbFotos_Messung.Value = CInt(Lese_INI_Wert(G8L_ini, "Foto_Qualität_Messung", "80", True))

            tbFotos_Projekt.Value = CInt(Lese_INI_Wert(G8L_ini, "Foto_Qualität_Projekt", "80", True))

            chkAuswertung_Mittelung_Punktcodes.Checked = (Lese_INI_Wert(G8L_ini, "Vorwahl_Auswertung_MittelungPunktcodes", "1", True) = "1")
            chkAuswertung_erster_Standpunkt_örtlich.Checked = (Lese_INI_Wert(G8L_ini, "Codierung_erster_Standpunkt_örtlich", "0", True) = "1")

            chkAuswertung_Standpunkt_ohne_Ziele.Checked = (Lese_INI_Wert(G8L_ini, "Standpunkt_ohne_Ziele_immer_örtlich", "1", True) = "1")

            cmbEMessung_Winkel.SelectedIndex = CInt(Lese_INI_Wert(G8L_ini, "Messung_E_Winkel", "0", True))

            ' Degrees map to an index: "90" gives 1, "180" gives 2, "270" gives 3, and any other
            ' value gives 0.
            Select Case Lese_INI_Wert(G8L_ini, "Kompasskorrektur", "0", True)
                Case "90"
                    cmbKompasskorrektur.SelectedIndex = 1
                Case "180"
                    cmbKompasskorrektur.SelectedIndex = 2
                Case "270"
                    cmbKompasskorrektur.SelectedIndex = 3
                Case Else
                    cmbKompasskorrektur.SelectedIndex = 0
            End Select

            cmbBildschirmTastatur.SelectedIndex = CInt(Lese_INI_Wert(G8L_ini, "Bildschirmtastatur_anzeigen", "0", True))
            chkTastenton.Checked = (Lese_INI_Wert(G8L_ini, "Tastenton_ausgeben", "1", True) = "1")

            txtHilfspunkte_StartPNR.Value = CDec(Lese_INI_Wert(G8L_ini, "Linien_Hilfspunkte_StartPNR", "700000", True))
            txtHilfspunkte_GST.Text = Lese_INI_Wert(G8L_ini, "Linien_Hilfspunkte_GST", "9998", False)
            chkHilfspunkte_Suchen.Checked = (Lese_INI_Wert(G8L_ini, "Linien_Hilfspunkte_Suchen", "1", True) = "1")

            txtGST_Farbe_1.Text = Lese_INI_Wert(G8L_ini, "GST_Farbe1_Werte", String.Empty, False)
            txtGST_Farbe_2.Text = Lese_INI_Wert(G8L_ini, "GST_Farbe2_Werte", String.Empty, False)
            txtGST_Farbe_3.Text = Lese_INI_Wert(G8L_ini, "GST_Farbe3_Werte", String.Empty, False)
            txtGST_Farbe_4.Text = Lese_INI_Wert(G8L_ini, "GST_Farbe4_Werte", String.Empty, False)
            txtGST_Farbe_5.Text = Lese_INI_Wert(G8L_ini, "GST_Farbe5_Werte", String.Empty, False)

            txtDES_Farbe_1.Text = Lese_INI_Wert(G8L_ini, "DES_Farbe1_Werte", String.Empty, False)
            txtDES_Farbe_2.Text = Lese_INI_Wert(G8L_ini, "DES_Farbe2_Werte", String.Empty, False)
            txtDES_Farbe_3.Text = Lese_INI_Wert(G8L_ini, "DES_Farbe3_Werte", String.Empty, False)
            txtDES_Farbe_4.Text = Lese_INI_Wert(G8L_ini, "DES_Farbe4_Werte", String.Empty, False)
            txtDES_Farbe_5.Text = Lese_INI_Wert(G8L_ini, "DES_Farbe5_Werte", String.Empty, False)

            ' Each default equals the number in its key name, so a missing key keeps that code
            ' unchanged.
            txtSY31.Text = Lese_INI_Wert(G8L_ini, "AUTOGRAF_SY_31", "31", True)
            txtSY32.Text = Lese_INI_Wert(G8L_ini, "AUTOGRAF_SY_32", "32", True)
            txtSY81.Text = Lese_INI_Wert(G8L_ini, "AUTOGRAF_SY_81", "81", True)
            txtSY82.Text = Lese_INI_Wert(G8L_ini, "AUTOGRAF_SY_82", "82", True)
            txtSY83.Text = Lese_INI_Wert(G8L_ini, "AUTOGRAF_SY_83", "83", True)
            txtSY6.Text = Lese_INI_Wert(G8L_ini, "AUTOGRAF_SY_6", "6", True)

            ' The number of numbered Linienarten_StartcodeN/Linienarten_ArtN pairs to read.
            ' Example: with 5, keys 1 to 5 are read, and a blank Startcode3 yields at most four
            ' rows.
            Dim intLinienarten_Anzahl_Startcodes As Integer = CInt(Lese_INI_Wert(G8L_ini, "Linienarten_Anzahl_Startcodes", "5", True))
            Dim Startcodetext, Art As String

            ' The grid is emptied first so that reading the INI again does not add duplicate rows.
            DataGridView_AUTOgraf.Rows.Clear()
            For Zählindex As Integer = 1 To intLinienarten_Anzahl_Startcodes
                Startcodetext = Lese_INI_Wert(G8L_ini, "Linienarten_Startcode" & Zählindex, String.Empty, False)
                If Startcodetext.Trim <> String.Empty Then
                    Art = Lese_INI_Wert(G8L_ini, "Linienarten_Art" & Zählindex, String.Empty, False)
                    ' A line type not found in cLinienart.Items is stored as empty, because a
                    ' combo-column cell whose value is not in its item list triggers DataGridView
                    ' data errors. LinienartenVorschau then gets the empty string.
                    If Not cLinienart.Items.Contains(Art) Then Art = String.Empty
                    DataGridView_AUTOgraf.Rows.Add(Startcodetext, Art, LinienartenVorschau(Art))
                End If
            Next
            ' Reset after the rows are added, so the freshly loaded grid starts out as unedited.
            _AUTOgraf_Linienarten_wurden_bearbeitet = False

            'Linienart "Standard"
            If cmbLinienart_Standard.Items.Count > 0 Then
                ' Index 0 acts as the fallback when the saved name is missing or unknown. Because
                ' the index is already set, only item texts are compared.
                cmbLinienart_Standard.SelectedIndex = 0
                Combobox_suche_Wert(cmbLinienart_Standard, Lese_INI_Wert(G8L_ini, "Linienarten_Art_Standard", String.Empty, False))
            End If

            If cmbLinienart_SY_31_32.Items.Count > 0 Then
                ' Same pattern as the standard line type: preselect the first entry, then search
                ' for the saved area line type by text.
                cmbLinienart_SY_31_32.SelectedIndex = 0
                Combobox_suche_Wert(cmbLinienart_SY_31_32, Lese_INI_Wert(G8L_ini, "Linienarten_Art_AUTOGRAF_Flächen", String.Empty, False))
            End If

            If cmbLinienart_SY_6.Items.Count > 0 Then
                ' Same pattern again for the tree line type, guarded so that an empty combobox is
                ' left untouched.
                cmbLinienart_SY_6.SelectedIndex = 0
                Combobox_suche_Wert(cmbLinienart_SY_6, Lese_INI_Wert(G8L_ini, "Linienarten_Art_AUTOGRAF_Bäume", String.Empty, False))
            End If

            ' Stored as an index like the other CInt settings; a non-numeric value aborts the
            ' remaining steps, including the colour read below.
            cmbLiniensortierung.SelectedIndex = CInt(Lese_INI_Wert(G8L_ini, "Liniensortierung", "0", True))

            ' The colours are read from the same loaded INI source and are reached only if every
            ' earlier read in this Try succeeded.
            Call Lese_GEOINT_INI_Farben(G8L_ini)

        Catch ex As Exception
            Fehlermeldung(ex, "Fehler beim Lesen der GEOINT.INI!")
        End Try


    End Sub

End Class
