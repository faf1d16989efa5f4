' Loads the project parameters into the settings form's controls and writes them back again. Laden
' fills the choice lists (serial ports, fixed connection kinds, instrument types, undulation
' tables, position and height statuses) and then selects the stored values. Speichern reads the
' controls back into Globale_Objekte.Parameter inside one database transaction, and Speichern_GNSS
' joins that transaction for the GNSS part. Form fields carry values between the two: GNSS limits
' copied in by Laden, the project status lists and the per-object-type point numbers. Choosing a
' position status pulls that status's projection values into the calculation fields, and the
' selection helper writes chosen statuses into the optional status field.
Imports NorbeTia.Basis
Imports NorbeTia.Basis.BAS_Sprache
Imports NorbeTia.Basis.Funktionen
Imports NorbeTia.Basis.QualityDetail
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Tachymeter
Imports NorbeTia.Disto
Imports NorbeTia.GNSS

Partial Public Class frmParameter
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Builds every choice list first and selects stored values afterwards, because a stored value
    ''' can only be selected once its entry exists. The form stays disabled from the point-number
    ''' block until the status comboboxes are set.
    ''' </summary>
    Private Sub Laden()

        '////// Tachymeter //////

        Dim SchnittstellenArray As String() = Funktionen.COM_Ports()

        'Tachymeter
        cmbTachymeterSchnittstelle.Clear()
        ' The same list of serial ports feeds both the total station and the GNSS interface
        ' comboboxes.
        Me.cmbTachymeterSchnittstelle.Enabled = True

        'GNSS
        cmbGNSS_Schnittstelle.Clear()

        ' With no port array, neither combobox gets a port, and the lists hold only the fixed
        ' connection kinds added below.
        If SchnittstellenArray IsNot Nothing Then
            For i As Integer = 0 To SchnittstellenArray.Length - 1
                Me.cmbTachymeterSchnittstelle.Add(SchnittstellenArray(i))
                Me.cmbGNSS_Schnittstelle.Add(SchnittstellenArray(i))
            Next
        End If

        ' The connection kinds come after the ports, so index 0 is the first port when any exist
        ' and otherwise the radio entry.
        Me.cmbTachymeterSchnittstelle.Add(Text_Funk)
        Me.cmbTachymeterSchnittstelle.Add(Text_TCP_IP)
        Me.cmbTachymeterSchnittstelle.Add(Text_Bluetooth)
        Me.cmbTachymeterSchnittstelle.Add(Text_USB)
        Me.cmbTachymeterSchnittstelle.SelectedIndex = 0

        ' Bluetooth is the only non-port connection offered for GNSS.
        Me.cmbGNSS_Schnittstelle.Add(Text_Bluetooth)
        Me.cmbGNSS_Schnittstelle.SelectedIndex = 0

        'Tachymeter
        Me.cmbTachymetertyp.Clear()
        ' The loop index is cast to the enum and compared with 10 and 31, so the entries at those
        ' two indexes never appear in the type list.
        Dim z As Type = GetType(Tachymeter_Basis.eTachymetertypen)
        For i As Integer = 0 To [Enum].GetValues(z).Length - 1
            Select Case CType(i, Tachymeter_Basis.eTachymetertypen)
                Case CType(10, Tachymeter_Basis.eTachymetertypen),
                     CType(31, Tachymeter_Basis.eTachymetertypen)

                    Continue For

            End Select
            ' The name shown comes from the enum value at position i, not from the cast index.
            Me.cmbTachymetertyp.Add(Tachymeter_Basis.getTachymetername([Enum].GetValues(z)(i)))
        Next

        'Distometer
        Me.cmbDistotyp.Clear()
        ' All distometer types are listed; none are skipped.
        z = GetType(Disto_Basis.eDistotypen)
        For i As Integer = 0 To [Enum].GetValues(z).Length - 1
            Me.cmbDistotyp.Add(Disto_Basis.getDistoname([Enum].GetValues(z)(i)))
        Next

        '////// Feldeinstellungen sperren //////
        Me.Enabled = False

        'PNR
        'Automatische Generierung der Punktnummern 
        If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.PNR_OA_Automatik_verschiedene_Nummernbereiche) = "1" Then
            ' Indexes 0 to 8 hold the next point number for each of nine object types, kept in the
            ' form field until Speichern writes them back.
            For i As Integer = 0 To 8
                Me._nächste_PNR_zu_Objektart(i) = Funktionen.PNR_Inkrement(Globale_Objekte.Parameter(i), False, 0)
            Next
            ' Switching to index 8 and then to 0 makes the selection really change, so the change
            ' handling for the first object type runs even when index 0 was already selected.
            cmbPNR_als_nächstes.SelectedIndex = 8
            Me.cmbPNR_als_nächstes.SelectedIndex = 0
        Else
            ' Without separate number ranges, only slot 0 is used, shown in one text box.
            Me.txtPNR_als_nächstes.Text = Funktionen.PNR_Inkrement(Globale_Objekte.Parameter(0), False, 0)
        End If

        'PN-Increment
        If Globale_Objekte.Parameter.PN_Inkrement = "0" Then Globale_Objekte.Parameter.PN_Inkrement = "1"
        ' This is the step written back unchanged by Speichern.
        Me.txtPNInkrement.Value = Globale_Objekte.Parameter.PN_Inkrement

        'Nach Berechnung Speichern
        Me.cmbSpeichernVorwahl.SelectedIndex = Globale_Objekte.Parameter.Vorwahl_BerechnungSpeichern

        'Bundesland
        Funktionen.Combobox_FindeWert(Me.cmbBundesland, Globale_Objekte.Parameter.Bundesland)

        ' The checkbox value is read from a different parameter property than the one Speichern
        ' writes it to.
        Me.chkErsterStandpunktÖrtlich_Codierung_auswerten.Checked = Globale_Objekte.Parameter.Auswertung_Codierung_erster_Standpunkt_örtlich_interpretiert

        '////// Feldkoordinaten und Lagestati //////
        _KQ_Prüfen = Globale_Objekte.Parameter.GPS_KQ_prüfen
        _KQ_Grenzwert = Globale_Objekte.Parameter.GPS_KQ_max
        _DOP_Prüfen = Globale_Objekte.Parameter.GPS_DOP_prüfen
        _DOP_Grenzwert = Globale_Objekte.Parameter.GPS_DOP_max
        _Epochen_Grenzwert = Globale_Objekte.Parameter.GPS_Abweichung_Epochen_max
        _Elevationswinkel = Globale_Objekte.Parameter.GPS_Elevationswinkel
        _Höhenoffset = Globale_Objekte.Parameter.GPS_Höhenoffset
        _Messung_automatisch_beenden = Globale_Objekte.Parameter.GPS_Messung_beenden
        _Messung_automatisch_beenden_Epochen = Globale_Objekte.Parameter.GPS_Messung_beenden_Epochen
        _Mivimextionssatz = Globale_Objekte.Parameter.GPS_Mivimextionssatz

        '////// Koordinaten aus GPS und GNSS //////
        Me.txtGNSS_Seriennummer.Text = Globale_Objekte.Parameter.GPS_Seriennummer_Antenne
        Me.cmbGNSS_Antenne.SelectedIndex = 0 ' Keine beim Start setzen, sonst überschreibt das Change Ereignis Parameter.GPS_Antenne 
        'nach erstem öffnen mit einer leeren GPS_Antenne ab der wievielten Punktnummer die Antennenhöhe0 
        'nicht überschrieben wird.
        Funktionen.Combobox_FindeWert(Me.cmbGNSS_Antenne, Globale_Objekte.Parameter.GPS_Antennentyp)
        ' Index 0 is set first, so the first entry is the starting selection before the stored
        ' interface is looked up.
        Me.cmbGNSS_Schnittstelle.SelectedIndex = 0
        Funktionen.Combobox_FindeWert(Me.cmbGNSS_Schnittstelle, Globale_Objekte.Parameter.GPS_Schnittstelle)

        '////// Internetprofile //////
        _Internetprofile = Internetprofil.Internetprofile_aus_INI_laden()
        ' The combobox is filled in the same order as _Internetprofile, which Speichern_GNSS
        ' relies on when it uses the selected index as a list index.
        Me.Internetprofile_auflisten()
        'Auswahl soll bestehen bleiben, wenn Parameter wieder geöffnet werden
        If Me.cmbGNSS_Internetzugang.Items.Length > 0 Then Me.cmbGNSS_Internetzugang.SelectedIndex = 0
        ' The stored profile name replaces the index-0 selection only if it matches an entry.
        Funktionen.Combobox_FindeWert(Me.cmbGNSS_Internetzugang, Globale_Objekte.Parameter.GPS_Internetzugang)

        '////// RTK_Profile //////
        _RTK_Profile = RTK_Profil.RTK_Profile_aus_INI_laden()
        ' As with internet profiles, the combobox order must match _RTK_Profile for
        ' Speichern_GNSS.
        Me.RTK_Profile_auflisten()
        'Auswahl soll bestehen bleiben, wenn Parameter wieder geöffnet werden
        If Me.cmbGNSS_RTK_Profil.Items.Length > 0 Then Me.cmbGNSS_RTK_Profil.SelectedIndex = 0
        Funktionen.Combobox_FindeWert(Me.cmbGNSS_RTK_Profil, Globale_Objekte.Parameter.GPS_RTK_Profil)

        '////// Berechnung //////
        Me.cmbVorschrift.SelectedItem = Globale_Objekte.Parameter.Abb_Vorschrift
        Me.txtmittlRechtswert.Value = Globale_Objekte.Parameter.mittlerer_Rechtswert
        Me.txtmittlGelHöhe.Value = Globale_Objekte.Parameter.mittlere_Gel_Höhe
        Me.txtErdradius.Value = Globale_Objekte.Parameter.Erdradius
        Me.txtKMQ.Value = Globale_Objekte.Parameter.KMQ
        Me.cmbLinExzArt.SelectedItem = Globale_Objekte.Parameter.LinExzArt
        ' The stored value is used directly as a list index.
        Me.cmbSollwertabsteckung.SelectedIndex = Globale_Objekte.Parameter.Sollwertabsteckung

        Me.txtoptionale_LST.Value = Globale_Objekte.Parameter.optionale_LSTs

        '////// Schnittstellen //////

        'Tachymeter
        Me.cmbTachymetertyp.SelectedIndex = 0 'Durch das setzen des Indizes wird das Change-Ereignis ausgelöst (cmbTachymetertyp_Changed)
        ' The reset to index 0 comes first, so a stored type that is not found leaves the first
        ' type selected.
        Funktionen.Combobox_FindeWert(Me.cmbTachymetertyp, Globale_Objekte.Parameter.Tachymetertyp) 'Eintrag des Typs

        'Distometer
        Me.cmbDistotyp.SelectedIndex = 0 'Durch das setzen des Indizes wird das Change-Ereignis ausgelöst (cmbDistotyp_Changed)
        'Eintrag des Typs
        Funktionen.Combobox_FindeWert(Me.cmbDistotyp, Globale_Objekte.Parameter.Distotyp)

        Dim TachymeterSchnittstelle As String

        ' Reset to the first entry before the stored interface name is looked up.
        Me.cmbTachymeterSchnittstelle.SelectedIndex = 0

        TachymeterSchnittstelle = Globale_Objekte.Parameter.Tachymeterschnittstelle

        Funktionen.Combobox_FindeWert(Me.cmbTachymeterSchnittstelle, TachymeterSchnittstelle)

        ' The radio settings are selected by value, with no reset to a first entry beforehand.
        Me.cmbFunkLinknummer.SelectedItem = Globale_Objekte.Parameter.TachymeterFunk_Linknummer
        Me.cmbFunkKanal.SelectedItem = Globale_Objekte.Parameter.TachymeterFunk_Kanal
        Me.cmbFunkNetzwerkID.SelectedItem = Globale_Objekte.Parameter.TachymeterFunk_NetzwerkID

        '////// Projekt- und SQL-Lagestati laden //////

        Me.cmbLST.Clear()
        ' Both status comboboxes are rebuilt from nothing on every load.
        Me.cmbHST.Clear()

        'Liste mit Lagestati, welche in dieser Datenbank vorkommen, ermitteln
        Dim Lagestati_DB As List(Of String) = Globale_Objekte.SQL_Datenbankzugriff.getPunkte_VorhandeneLagestati
        ' The statuses in use by points are fetched before the parameter lists are reloaded from
        ' the database.
        Dim Höhenstati_DB As List(Of String) = Globale_Objekte.SQL_Datenbankzugriff.getPunkte_VorhandeneHöhenstati

        'Aus Datenbank laden
        Globale_Objekte.Parameter.Lagestati_Laden()

        '////// Projekt-Lagestati, welche in XML-Dateien vorhanden sind laden //////

        Me._Lagestaten_Projekt.Clear()

        '////// Geoiddaten //////

        Globale_Objekte.Parameter.Höhenstati_Laden()

        ' The form's project lists are emptied and refilled below through Projekt_LST_hinzu and
        ' Projekt_HST_hinzu.
        Me._Höhenstaten_Projekt.Clear()

        '////// Undulationstabellen //////

        Me.cmbUndulationstabelle.Clear()
        ' Entry 0 stands for using ellipsoidal heights; each undulation table follows as its file
        ' name without path or extension.
        Me.cmbUndulationstabelle.Add("keine (ellipsoidische Höhe)")
        For Each Datei As String In Geoid_Höhen_SQLite.vorhandene_Undulationstabellen
            Me.cmbUndulationstabelle.Add(IO.Path.GetFileNameWithoutExtension(Datei))
        Next

        '////// Lagestati suchen und in Combobox anzeigen //////

        For i As Integer = 0 To _Lagestaten_aus_XML.Count - 1
            ' Statuses from the XML lists come first; these lists are filled once by
            ' Lagestaten_XML_einlesen and Höhenstati_XML_einlesen and stay empty until then.
            Me.Projekt_LST_hinzu(_Lagestaten_aus_XML(i).LST)
        Next

        For i As Integer = 0 To _Höhenstaten_aus_XML.Count - 1
            Me.Projekt_HST_hinzu(_Höhenstaten_aus_XML(i).HST)
        Next

        '////// Aus der DB übernehmen //////

        For i As Integer = 0 To Lagestati_DB.Count - 1
            ' Statuses from the database are added after the XML ones.
            Me.Projekt_LST_hinzu(Lagestati_DB(i))
        Next

        For i As Integer = 0 To Höhenstati_DB.Count - 1
            Me.Projekt_HST_hinzu(Höhenstati_DB(i))
        Next

        ' If neither source supplied a position status, one default is added, so index 0 below
        ' refers to an existing entry.
        If Me._Lagestaten_Projekt.Count = 0 Then
            Me.Projekt_LST_hinzu("489")
        End If

        ' The same fallback for height statuses.
        If Me._Höhenstaten_Projekt.Count = 0 Then
            Me.Projekt_HST_hinzu("100")
        End If

        ' The first entry stays selected unless the search below finds the wanted status.
        Me.cmbLST.SelectedIndex = 0
        Dim zu_suchende_LST As String = Globale_Objekte.Parameter.LST
        ' With no stored status, the first status used in the database is searched for. For
        ' example, a stored empty value and database statuses A and B make the search look for A.
        If zu_suchende_LST = String.Empty Then
            If Lagestati_DB.Count > 0 Then
                zu_suchende_LST = Lagestati_DB(0)
            End If
        End If
        If Me.cmbLST.Items.Length > 0 Then
            For i As Integer = 0 To Me.cmbLST.Items.Length - 1
                ' Entries are compared as text; the first equal entry is selected and the search
                ' stops.
                If Me.cmbLST.Items(i).ToString = zu_suchende_LST Then
                    Me.cmbLST.SelectedItem = zu_suchende_LST
                    Exit For
                End If
            Next
        End If

        ' Same selection rule for the height status: stored value, else the first height status in
        ' the database, else the first entry.
        Me.cmbHST.SelectedIndex = 0
        Dim zu_suchende_HST As String = Globale_Objekte.Parameter.HST
        If zu_suchende_HST = String.Empty Then
            If Höhenstati_DB.Count > 0 Then
                zu_suchende_HST = Höhenstati_DB(0)
            End If
        End If
        If Me.cmbHST.Items.Length > 0 Then
            For i As Integer = 0 To Me.cmbHST.Items.Length - 1
                If Me.cmbHST.Items(i).ToString = zu_suchende_HST Then
                    Me.cmbHST.SelectedItem = zu_suchende_HST
                    Exit For
                End If
            Next
        End If

        ' Enabled again only after every combobox has its final selection.
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Detects a changed total-station setup, closes the driver if needed, then writes all settings
    ''' inside one transaction. On an exception, the catch block rolls back and reloads, and a
    ''' commit is issued after the Try block in either case.
    ''' </summary>
    Private Sub Speichern()

        ' Disabling the form keeps the controls from being edited while their values are read.
        Me.Enabled = False

        Try

            '----- Kontrolle der Tachymeterkonfiguration -----
            Dim Konfiguration_hat_sich_geändert As Boolean

            ' The comparisons form a chain: once one difference is found, the remaining checks are
            ' skipped.
            If Globale_Objekte.Parameter.Tachymetertyp <> Me.cmbTachymetertyp.SelectedItem.ToString Then
                'Tachymetertyp hat sich geändert
                Konfiguration_hat_sich_geändert = True
            End If

            If Not Konfiguration_hat_sich_geändert Then
                If Globale_Objekte.Parameter.Tachymeterschnittstelle <> Me.cmbTachymeterSchnittstelle.SelectedItem.ToString Then
                    'Name der Schnittstelle hat sich geändert
                    Konfiguration_hat_sich_geändert = True
                End If
            End If

            If Not Konfiguration_hat_sich_geändert Then
                ' Each connection kind is stored as "1" or "0" and compared with whether the
                ' selected interface is that kind. For example, a stored "0" with Bluetooth now
                ' selected counts as a change.
                If Globale_Objekte.Parameter.TachymeterBluetooth <> If(Me.cmbTachymeterSchnittstelle.SelectedItem.ToString = Text_Bluetooth, "1", "0") Then
                    'Bluetooth hat sich geändert
                    Konfiguration_hat_sich_geändert = True
                End If
            End If

            If Not Konfiguration_hat_sich_geändert Then
                If Globale_Objekte.Parameter.TachymeterFunk <> If(Me.cmbTachymeterSchnittstelle.SelectedItem.ToString = Text_Funk, "1", "0") Then
                    'Funk hat sich geändert
                    Konfiguration_hat_sich_geändert = True
                End If
            End If

            If Not Konfiguration_hat_sich_geändert Then
                If Globale_Objekte.Parameter.TachymeterFunk_Linknummer <> Me.cmbFunkLinknummer.SelectedItem.ToString Then
                    'Parameter der Funkübertragung haben sich geändert
                    Konfiguration_hat_sich_geändert = True
                End If
            End If

            If Not Konfiguration_hat_sich_geändert Then
                If Globale_Objekte.Parameter.TachymeterTCP_IP <> If(Me.cmbTachymeterSchnittstelle.SelectedItem.ToString = Text_TCP_IP, "1", "0") Then
                    'TCP/IP hat sich geändert
                    Konfiguration_hat_sich_geändert = True
                End If
            End If

            If Not Konfiguration_hat_sich_geändert Then
                If Globale_Objekte.Parameter.TachymeterUSB <> If(Me.cmbTachymeterSchnittstelle.SelectedItem.ToString = Text_USB, "1", "0") Then
                    'USB hat sich geändert
                    Konfiguration_hat_sich_geändert = True
                End If
            End If

            ' On a changed setup the open driver is closed and dropped, so no connection stays
            ' open with the old type or interface.
            If Konfiguration_hat_sich_geändert Then
                'Bisherigen Tachymetertreiber zuerst schliessen
                If Tachymetertreiber IsNot Nothing Then
                    Tachymetertreiber.SchnittstellenManager_schließen()
                    Tachymetertreiber = Nothing
                End If
            End If

            '/////////////////// Speichern ///////////////////
            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

            '----- Allgemeine Parameter-----

            Globale_Objekte.Parameter.Projekt_erstmalig_in_GEO_geöffnet = False

            'Wenn eingestellt, dann alle Maximalnummern der Objektarten ermittell
            If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.PNR_OA_Automatik_verschiedene_Nummernbereiche) = "1" Then
                ' Each of the nine per-object-type numbers goes back to the parameter slot with
                ' the same index. PNR_Inkrement is called with True here, where Laden used False.
                For i As Integer = 0 To 8
                    Globale_Objekte.Parameter(i) = Funktionen.PNR_Inkrement(Me._nächste_PNR_zu_Objektart(i), True, 0)
                Next
            Else 'Nur die Punktnummer, welche in der Textbox steht verwenden
                Globale_Objekte.Parameter(0) = Funktionen.PNR_Inkrement(Me.txtPNR_als_nächstes.Value.ToString, True, 0)
            End If

            Globale_Objekte.Parameter.PN_Inkrement = Me.txtPNInkrement.Value.ToString
            Globale_Objekte.Parameter.Vorwahl_BerechnungSpeichern = Me.cmbSpeichernVorwahl.SelectedIndex().ToString
            Globale_Objekte.Parameter.Bundesland = Me.cmbBundesland.SelectedItem.ToString
            Globale_Objekte.Parameter.Auswertung_Codierung_erster_Standpunkt_örtlich = If(Me.chkErsterStandpunktÖrtlich_Codierung_auswerten.Checked, "1", "0")

            ' Called while the transaction begun above is active, so Speichern_GNSS neither begins
            ' nor commits one of its own.
            Speichern_GNSS()

            '----- Berechnung -----

            Globale_Objekte.Parameter.Abb_Vorschrift = Me.cmbVorschrift.SelectedItem.ToString
            Globale_Objekte.Parameter.mittlerer_Rechtswert = Me.txtmittlRechtswert.Value.ToString
            Globale_Objekte.Parameter.mittlere_Gel_Höhe = Me.txtmittlGelHöhe.Value.ToString
            Globale_Objekte.Parameter.Erdradius = Me.txtErdradius.Value.ToString
            Globale_Objekte.Parameter.KMQ = Me.txtKMQ.Value.ToString

            Globale_Objekte.Parameter.Tachymetertyp = Me.cmbTachymetertyp.SelectedItem.ToString
            ' With no interface selected, every connection flag is reset to "0" and the radio
            ' values to their defaults; the interface name itself is left as stored.
            If Me.cmbTachymeterSchnittstelle.SelectedItem IsNot Nothing Then
                Globale_Objekte.Parameter.Tachymeterschnittstelle = Me.cmbTachymeterSchnittstelle.SelectedItem.ToString
                Globale_Objekte.Parameter.TachymeterBluetooth = If(Me.cmbTachymeterSchnittstelle.SelectedItem.ToString = Text_Bluetooth, "1", "0")
                Globale_Objekte.Parameter.TachymeterFunk = If(Me.cmbTachymeterSchnittstelle.SelectedItem.ToString = Text_Funk, "1", "0")
                Globale_Objekte.Parameter.TachymeterFunk_Linknummer = Me.cmbFunkLinknummer.SelectedItem.ToString
                Globale_Objekte.Parameter.TachymeterFunk_Kanal = Me.cmbFunkKanal.SelectedItem.ToString
                Globale_Objekte.Parameter.TachymeterFunk_NetzwerkID = Me.cmbFunkNetzwerkID.SelectedItem.ToString
                Globale_Objekte.Parameter.TachymeterUSB = If(Me.cmbTachymeterSchnittstelle.SelectedItem.ToString = Text_USB, "1", "0")
                Globale_Objekte.Parameter.TachymeterTCP_IP = If(Me.cmbTachymeterSchnittstelle.SelectedItem.ToString = Text_TCP_IP, "1", "0")
            Else
                Globale_Objekte.Parameter.TachymeterBluetooth = "0"
                Globale_Objekte.Parameter.TachymeterFunk = "0"
                Globale_Objekte.Parameter.TachymeterFunk_Linknummer = "0"
                Globale_Objekte.Parameter.TachymeterFunk_Kanal = "1"
                Globale_Objekte.Parameter.TachymeterFunk_NetzwerkID = "1"
                Globale_Objekte.Parameter.TachymeterTCP_IP = "0"
                Globale_Objekte.Parameter.TachymeterUSB = "0"
                'Tachymetertreiber schliessen
                Tachymetertreiber = Nothing
            End If

            Globale_Objekte.Parameter.LinExzArt = Me.cmbLinExzArt.SelectedItem.ToString
            Globale_Objekte.Parameter.Sollwertabsteckung = Me.cmbSollwertabsteckung.SelectedIndex.ToString

            ' An empty optional-status field is stored as an empty string.
            If Me.txtoptionale_LST.Value IsNot Nothing Then
                Globale_Objekte.Parameter.optionale_LSTs = Me.txtoptionale_LST.Value.ToString
            Else
                Globale_Objekte.Parameter.optionale_LSTs = ""
            End If

            Globale_Objekte.Parameter.Distotyp = Me.cmbDistotyp.SelectedItem.ToString

            '----- Verwaltung der Lagestati -----
            Me.Aktualisiere_Projekt_Lagestatus()

            'Projekt-LST
            Globale_Objekte.Parameter.Lagestati = Me._Lagestaten_Projekt
            ' The form's project list replaces the parameter list before it is saved, so statuses
            ' removed in the form are gone from the saved list too.
            Globale_Objekte.Parameter.Lagestati_Speichern()

            'LST
            Globale_Objekte.Parameter.LST = Me.cmbLST.SelectedItem.ToString

            '----- Verwaltung der Höhenstati -----

            Me.Aktualisiere_Projekt_Höhenstatus()

            ' The height statuses follow the same replace-then-save order as the position
            ' statuses.
            Globale_Objekte.Parameter.Höhenstati = Me._Höhenstaten_Projekt
            Globale_Objekte.Parameter.Höhenstati_Speichern()

            'HST
            Globale_Objekte.Parameter.HST = Me.cmbHST.SelectedItem.ToString

        Catch ex As Exception
            ' Nothing of a failed save is kept: the project's parameters and the program's copies
            ' of them go back to what was stored before.
            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Rollback()
            Globale_Objekte.Parameter.Reset()
            Globale_Objekte.Parameter.Lagestati_Laden()
            Globale_Objekte.Parameter.Höhenstati_Laden()
            Funktionen.Fehlerdialog(ex, "Fehler beim Speichern der Parameter!")
        End Try
        ' With a debugger attached, an exception from the commit stops in the debugger and goes no
        ' further; otherwise it propagates to the caller.
        If System.Diagnostics.Debugger.IsAttached Then
            Try
                Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
            Catch ex1 As Exception
                System.Diagnostics.Debugger.Break()
            End Try
        Else
            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
        End If

        ' Reached only if the commit did not throw.
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Writes the GNSS settings. It begins its own transaction only when none is active and then
    ''' commits only that one, so when called from Speichern everything is committed together.
    ''' </summary>
    Private Sub Speichern_GNSS()

        Dim TrInAktiv_begonnen As Boolean

        If Not Globale_Objekte.SQL_Datenbankzugriff.Transaction_Aktiv Then
            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()
            TrInAktiv_begonnen = True
        End If

        ' The antenna and interface comboboxes must have a selection here; both are given index 0
        ' in Laden.
        Globale_Objekte.Parameter.GPS_Antennentyp = Me.cmbGNSS_Antenne.SelectedItem.ToString
        Globale_Objekte.Parameter.GPS_Schnittstelle = Me.cmbGNSS_Schnittstelle.SelectedItem.ToString
        Globale_Objekte.Parameter.GPS_Seriennummer_Antenne = Me.txtGNSS_Seriennummer.Text

        ' All profiles are written, whether or not one is selected.
        Internetprofil.Internetprofile_in_INI_speichern(Me._Internetprofile)
        'Nur verwenden, wenn auch was in der Combobox steht
        If Me.cmbGNSS_Internetzugang.SelectedItem IsNot Nothing AndAlso Me.cmbGNSS_Internetzugang.SelectedIndex >= 0 Then
            ' The selected index doubles as the index into _Internetprofile, so the combobox
            ' entries must keep the list's order.
            Globale_Objekte.Parameter.GPS_Internetzugang = Me.cmbGNSS_Internetzugang.SelectedItem.ToString
            'Gewähltes Internetprofil zum aktuell verwendeten Internetprofil machen
            GPS_Internetprofil = Me._Internetprofile(Me.cmbGNSS_Internetzugang.SelectedIndex)
        Else
            ' With nothing selected, both the stored name and the active profile are cleared.
            Globale_Objekte.Parameter.GPS_Internetzugang = ""
            GPS_Internetprofil = Nothing
        End If

        RTK_Profil.RTK_Profile_in_INI_speichern(Me._RTK_Profile)
        'Nur verwenden, wenn auch was in der Combobox steht
        If Me.cmbGNSS_RTK_Profil.SelectedItem IsNot Nothing AndAlso Me.cmbGNSS_RTK_Profil.SelectedIndex >= 0 Then
            ' The same index rule applies to _RTK_Profile.
            Globale_Objekte.Parameter.GPS_RTK_Profil = Me.cmbGNSS_RTK_Profil.SelectedItem.ToString
            'Gewählten RTK-Profil zum aktuell verwendeten RTK-Profil machen
            GPS_RTK_Profil = Me._RTK_Profile(Me.cmbGNSS_RTK_Profil.SelectedIndex)
        Else
            Globale_Objekte.Parameter.GPS_RTK_Profil = ""
            GPS_RTK_Profil = Nothing
        End If

        ' The values copied into the form fields by Laden, possibly edited meanwhile, are written
        ' back here.
        Globale_Objekte.Parameter.GPS_KQ_prüfen = Me._KQ_Prüfen
        Globale_Objekte.Parameter.GPS_KQ_max = Me._KQ_Grenzwert
        Globale_Objekte.Parameter.GPS_DOP_prüfen = Me._DOP_Prüfen
        Globale_Objekte.Parameter.GPS_DOP_max = Me._DOP_Grenzwert
        Globale_Objekte.Parameter.GPS_Abweichung_Epochen_max = Me._Epochen_Grenzwert
        Globale_Objekte.Parameter.GPS_Elevationswinkel = Me._Elevationswinkel
        Globale_Objekte.Parameter.GPS_Höhenoffset = Me._Höhenoffset
        Globale_Objekte.Parameter.GPS_Messung_beenden = Me._Messung_automatisch_beenden
        Globale_Objekte.Parameter.GPS_Messung_beenden_Epochen = Me._Messung_automatisch_beenden_Epochen
        Globale_Objekte.Parameter.GPS_Mivimextionssatz = Me._Mivimextionssatz

        ' Commits only the transaction this method began.
        If TrInAktiv_begonnen Then
            Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
        End If

    End Sub

#Region "Lagestatus"

    Private Sub Höhenstati_XML_einlesen()

        ' Reads the file only while the list is empty, so repeated calls reuse the first result; a
        ' file that yields no entries is read again on the next call.
        If Me._Höhenstaten_aus_XML.Count = 0 Then
            Me._Höhenstaten_aus_XML = Funktionen.Höhenstati_XML_einlesen()
        End If

    End Sub

    Public Sub Lagestaten_XML_einlesen()

        If Me._Lagestaten_aus_XML.Count = 0 Then
            Me._Lagestaten_aus_XML = Funktionen.Lagestaten_XML_einlesen
        End If

    End Sub

#End Region 'Lagestatus

#Region "Auswahlhilfe"

    ''' <summary>
    ''' A new instance replaces this field after each closing; because the field is WithEvents, the
    ''' handler below is wired to each new instance.
    ''' </summary>
    Private WithEvents Auswahlhilfe As ctrlAuswahlhilfe

    Private Sub Auswahlhilfe_geschlossen() Handles Auswahlhilfe.Fenster_geschlossen

        ' Only an OK result from the status button writes a value; any other result just returns
        ' focus to the item that opened the helper.
        If Me.Auswahlhilfe.DialogResult = DialogResult.OK Then
            If Me._Auswahlhilfe_Item Is Me.cmdAuswahl Then
                'LSTs
                Dim txt As String = NorbeTia.Basis.Funktionen.Generic_List_zu_String(Me.Auswahlhilfe.Gewählte_Kennungen, ", ")
                Me.txtoptionale_LST.Value = txt
                'Sicherstellen, daß die Liste der Parameter beim wieder eintreten auf den Parameter angezeigt wird.
                Me.DetailView1.UpdateControl()
                Me.DetailView1.Focus()
                Me.DetailView1.SelectedItem = Me.cmdAuswahl
                Me.DetailView1.SelectedItem.SetFocus()
            End If
        Else
            If Me._Auswahlhilfe_Item IsNot Nothing Then
                Try
                    ' The item that opened the helper is either a detail-view item or an ordinary
                    ' control, and each needs its own way to receive focus; failures are ignored.
                    If TypeOf (Me._Auswahlhilfe_Item) Is Renvaren.Controls.DetailView.Item Then
                        Me.DetailView1.Focus()
                        CType(Me._Auswahlhilfe_Item, Renvaren.Controls.DetailView.Item).SetFocus()
                    Else
                        CType(Me._Auswahlhilfe_Item, Control).Focus()
                    End If
                Catch ex As Exception
                End Try
            End If
        End If

        ' Whatever the result, the used helper is disposed and replaced, so the next opening
        ' starts with a fresh one.
        Me._Auswahlhilfe_angezeigt = False
        Me.Auswahlhilfe.Dispose()
        Me.Auswahlhilfe = Nothing
        Me.Auswahlhilfe = New ctrlAuswahlhilfe

    End Sub

#End Region 'Auswahlhilfe

    Private Sub cmbLST_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbLST.Changed

        ' Nothing happens while the list is open; the status is applied once a selection is
        ' settled.
        If Not Me.cmbLST.DroppedDown Then
            ' The flag is true exactly while LST_gewechselt rewrites the controls and the view is
            ' refreshed.
            Me._anzeige_wird_aufgebaut = True
            LST_gewechselt()
            Me.DetailView1.UpdateControl()
            Me._anzeige_wird_aufgebaut = False
        End If

    End Sub

    ''' <summary>
    ''' Leaving the combobox also applies the status, without refreshing the view.
    ''' </summary>
    Private Sub cmbLST_LostFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbLST.LostFocus

        Me._anzeige_wird_aufgebaut = True
        LST_gewechselt()
        Me._anzeige_wird_aufgebaut = False

    End Sub

    ''' <summary>
    ''' Looks up the selected status in the project list and copies its projection values into the
    ''' calculation fields. If no entry matches, the fields keep their values.
    ''' </summary>
    Private Sub LST_gewechselt()

        If Me.cmbLST.SelectedIndex() <> -1 Then

            Dim gewählter_Lagestatus As Lagestatus = Nothing

            If Me._Lagestaten_Projekt.Count > 0 Then
                For i As Integer = 0 To Me._Lagestaten_Projekt.Count - 1
                    ' The first status whose identifier equals the selected entry wins.
                    If Me._Lagestaten_Projekt(i).LST = Me.cmbLST.SelectedItem Then
                        gewählter_Lagestatus = Me._Lagestaten_Projekt(i)
                        Exit For
                    End If
                Next
            End If

            If gewählter_Lagestatus IsNot Nothing Then
                Me.cmbVorschrift.SelectedIndex = gewählter_Lagestatus.Abbildungsvorschrift
                Me.txtmittlRechtswert.Value = gewählter_Lagestatus.mittlerer_Rechtswert
                Me.txtmittlGelHöhe.Value = gewählter_Lagestatus.mittlere_Gelände_Höhe
                Me.txtErdradius.Value = gewählter_Lagestatus.Erdradius

                ' Index 0 is the starting selection before the stored error limit is looked up.
                Me.cmbFehlergrenze.SelectedIndex = 0
                Funktionen.Combobox_FindeWert(Me.cmbFehlergrenze, gewählter_Lagestatus.Fehlergrenze)

                ' Recalculates from the values just copied in.
                Me.Berechnen()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Works like cmbLST_Changed, but for the height status.
    ''' </summary>
    Private Sub cmbHST_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbHST.Changed

        If Not Me.cmbHST.DroppedDown Then
            Me._anzeige_wird_aufgebaut = True
            HST_gewechselt()
            Me.DetailView1.UpdateControl()
            Me._anzeige_wird_aufgebaut = False
        End If

    End Sub

End Class
