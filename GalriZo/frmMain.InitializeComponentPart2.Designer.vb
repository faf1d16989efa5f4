Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ' The designer part that lays out the settings of the "Allgemein" page and the page
    ' "Erfassung" (GNSS capture, photos, stake-out, compass), and creates the LST error-limit column.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.colFehlergrenzeCombo = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colFehlergrenzeCombo.HeaderText = "Fehlergrenze"
        Me.colFehlergrenzeCombo.Name = "colFehlergrenzeCombo"
        Me.colFehlergrenzeCombo.Width = 160
        '
        'TabPage_GEOINT_INI_allgemein
        '
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.SetBounds(6, 8, 200, 13) : Me.Label2.Name = "Label2" : Me.Label2.Text = "Allgemein:"
        Me.Label15.SetBounds(12, 31, 130, 13) : Me.Label15.Name = "Label15" : Me.Label15.Text = "PNR - Suchradius:"
        Me.txtPNRSuchradius.SetBounds(145, 27, 55, 22) : Me.txtPNRSuchradius.Name = "txtPNRSuchradius"
        Me.txtPNRSuchradius.DecimalPlaces = 2 : Me.txtPNRSuchradius.Maximum = 1000
        Me.Label17.SetBounds(205, 31, 40, 13) : Me.Label17.Name = "Label17" : Me.Label17.Text = "m"
        Me.Label49.SetBounds(12, 57, 130, 13) : Me.Label49.Name = "Label49" : Me.Label49.Text = "Erdradius:"
        Me.txtErdradius.SetBounds(145, 53, 55, 22) : Me.txtErdradius.Name = "txtErdradius"
        Me.txtErdradius.Maximum = 10000
        Me.Label50.SetBounds(205, 57, 40, 13) : Me.Label50.Name = "Label50" : Me.Label50.Text = "km"
        Me.Label53.SetBounds(12, 83, 130, 13) : Me.Label53.Name = "Label53" : Me.Label53.Text = "PNR - Inkrement:"
        Me.txtPNR_Inkrement.SetBounds(145, 79, 55, 22) : Me.txtPNR_Inkrement.Name = "txtPNR_Inkrement"
        Me.txtPNR_Inkrement.Maximum = 1000000
        Me.Label54.SetBounds(205, 83, 90, 13) : Me.Label54.Name = "Label54" : Me.Label54.Text = "(neue PNR)"
        Me.Label18.SetBounds(12, 109, 130, 13) : Me.Label18.Name = "Label18" : Me.Label18.Text = "Restklaffenverteilung:"
        Me.cmbArtDerRestklaffenverteilung.SetBounds(145, 105, 150, 22) : Me.cmbArtDerRestklaffenverteilung.Name = "cmbArtDerRestklaffenverteilung"
        Me.cmbArtDerRestklaffenverteilung.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbArtDerRestklaffenverteilung.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {
            New Janus.Windows.EditControls.UIComboBoxItem(0, "1 / s^1,5"),
            New Janus.Windows.EditControls.UIComboBoxItem(1, "Gauß (2^-(s/100)²)"),
            New Janus.Windows.EditControls.UIComboBoxItem(2, "1 / s²")})
        Me.Label19.SetBounds(12, 125, 130, 13) : Me.Label19.Name = "Label19" : Me.Label19.Text = "(Helmert)"
        Me.Label25.SetBounds(12, 145, 130, 13) : Me.Label25.Name = "Label25" : Me.Label25.Text = "Bundesland:"
        Me.cmbBundesland.SetBounds(145, 141, 150, 22) : Me.cmbBundesland.Name = "cmbBundesland"
        Me.cmbBundesland.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        For Each Kürzel As String In New String() {"BW", "BY", "BE", "BB", "HB", "HH", "HE", "MV", "NI", "NW", "RP", "SL", "SN", "ST", "SH", "TH"}
            Me.cmbBundesland.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem(Kürzel, Kürzel))
        Next
        Me.Label37.SetBounds(12, 171, 130, 13) : Me.Label37.Name = "Label37" : Me.Label37.Text = "Beziehung SY / BEM:"
        Me.cmbBeziehung_SY_BEM.SetBounds(145, 167, 150, 22) : Me.cmbBeziehung_SY_BEM.Name = "cmbBeziehung_SY_BEM"
        Me.cmbBeziehung_SY_BEM.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbBeziehung_SY_BEM.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {
            New Janus.Windows.EditControls.UIComboBoxItem(0, "keine"),
            New Janus.Windows.EditControls.UIComboBoxItem(1, "bei Änderung des SY"),
            New Janus.Windows.EditControls.UIComboBoxItem(2, "bei Änderung der BEM"),
            New Janus.Windows.EditControls.UIComboBoxItem(3, "bei SY und / oder BEM")})
        Me.Label56.SetBounds(12, 197, 130, 13) : Me.Label56.Name = "Label56" : Me.Label56.Text = "Vorwahl Berechnung:"
        Me.cmbVorwahlBerechnung.SetBounds(145, 193, 150, 22) : Me.cmbVorwahlBerechnung.Name = "cmbVorwahlBerechnung"
        Me.cmbVorwahlBerechnung.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbVorwahlBerechnung.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {
            New Janus.Windows.EditControls.UIComboBoxItem(0, "speichern"),
            New Janus.Windows.EditControls.UIComboBoxItem(1, "nicht speichern")})
        Me.chkPunktliste_GST_anzeigen.SetBounds(12, 227, 110, 19) : Me.chkPunktliste_GST_anzeigen.Name = "chkPunktliste_GST_anzeigen"
        Me.chkPunktliste_GST_anzeigen.Text = "Punktliste:"
        Me.cmbPunktliste_GST_anzeigen.SetBounds(125, 225, 60, 22) : Me.cmbPunktliste_GST_anzeigen.Name = "cmbPunktliste_GST_anzeigen"
        Me.cmbPunktliste_GST_anzeigen.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.chkPNRFelder_GST_anzeigen.SetBounds(12, 254, 110, 19) : Me.chkPNRFelder_GST_anzeigen.Name = "chkPNRFelder_GST_anzeigen"
        Me.chkPNRFelder_GST_anzeigen.Text = "Punktfelder:"
        Me.cmbPNRFelder_GST_anzeigen.SetBounds(125, 252, 60, 22) : Me.cmbPNRFelder_GST_anzeigen.Name = "cmbPNRFelder_GST_anzeigen"
        Me.cmbPNRFelder_GST_anzeigen.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        For Each Art As String In New String() {"GST", "DES", "KST"}
            Me.cmbPunktliste_GST_anzeigen.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem(Art, Art))
            Me.cmbPNRFelder_GST_anzeigen.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem(Art, Art))
        Next
        Me.chkPNR_OA_Automatik_je_Objektart.SetBounds(313, 8, 300, 19) : Me.chkPNR_OA_Automatik_je_Objektart.Name = "chkPNR_OA_Automatik_je_Objektart"
        Me.chkPNR_OA_Automatik_je_Objektart.Text = "PNR - Nummernbereiche je Objektart"
        Me.chkAuswahllisten_Auswahl_merken.SetBounds(313, 30, 300, 19) : Me.chkAuswahllisten_Auswahl_merken.Name = "chkAuswahllisten_Auswahl_merken"
        Me.chkAuswahllisten_Auswahl_merken.Text = "Auswahl in Auswahllisten merken"
        Me.chkDatenbankenKomprimieren.SetBounds(313, 145, 300, 19) : Me.chkDatenbankenKomprimieren.Name = "chkDatenbankenKomprimieren"
        Me.chkDatenbankenKomprimieren.Text = "Datenbanken komprimieren"
        Me.chkAuswertung_Mittelung_Punktcodes.SetBounds(642, 30, 290, 19) : Me.chkAuswertung_Mittelung_Punktcodes.Name = "chkAuswertung_Mittelung_Punktcodes"
        Me.chkAuswertung_Mittelung_Punktcodes.Text = "Punktcodes bei der Mittelung vorwählen"
        Me.chkAuswertung_erster_Standpunkt_örtlich.SetBounds(642, 53, 290, 19) : Me.chkAuswertung_erster_Standpunkt_örtlich.Name = "chkAuswertung_erster_Standpunkt_örtlich"
        Me.chkAuswertung_erster_Standpunkt_örtlich.Text = "ersten Standpunkt als ""örtlich"" codieren"
        '
        'TabPage_GEOINT_INI_Erfassung
        '
        Me.TabPage_GEOINT_INI_Erfassung.Controls.AddRange(New System.Windows.Forms.Control() {
            Me.Label38, Me.Label39, Me.cmbGPS_Kontrolle_Qualität, Me.Label41, Me.txtGPS_Kontrolle_KQ, Me.Label40,
            Me.Label42, Me.cmbGPS_Kontrolle_DOP, Me.Label13, Me.txtGPS_Kontrolle_DOP, Me.Label79, Me.cmbGPS_DefaultGST,
            Me.Label43, Me.txtGPS_Elevationsmaske, Me.Label47, Me.txtGPS_Höhenoffset, Me.Label46,
            Me.Label71, Me.txtGPS_Messung_Messungsverzögerung, Me.Label44, Me.chkGPS_Messung_automatisch_beenden,
            Me.txtGPS_Messung_automatisch_beenden_Epochen, Me.Label48, Me.chkGPS_Messung_schlechte_Epochen_verwerfen,
            Me.Label115, Me.Label111, Me.txtGPS_Nachmessung_Anzahl, Me.Label117, Me.txtGPS_Einzelmessung_im_Durchmesser, Me.Label116,
            Me.Label27, Me.chkGPS_Antennenhöhe_Fix, Me.Label81, Me.txtGPS_Antennenhöhe_Fix, Me.Label82,
            Me.Label30, Me.Label31, Me.txtKanal_Prismenabstand, Me.Label16, Me.Label33, Me.txtKanal_Fehlertoleranz, Me.Label32,
            Me.Label35, Me.txtKanal_KonstanterAbstand, Me.Label34, Me.chkKanal_FehlerVerteilen,
            Me.Label75, Me.Label76, Me.tbFotos_Messung, Me.lbFotos_Messung, Me.Label78, Me.tbFotos_Projekt, Me.lbFotos_Projekt,
            Me.Label14, Me.chkGPS_Mittelung_VRS, Me.chkGPS_Mittelung_ZeitlicherAbstand, Me.txtGPS_Mittelung_ZeitlicherAbstand, Me.Label84,
            Me.Label52, Me.Label51, Me.txtAbsteckung_PNR_Zuschlag, Me.chkAbsteckung_PNR_ZuschlagAbfragen, Me.Label99, Me.cmbAbsteckungPunktcode,
            Me.Label55, Me.Label118, Me.cmbEMessung_Winkel, Me.Label98, Me.cmbKompasskorrektur})
        Me.TabPage_GEOINT_INI_Erfassung.Location = New System.Drawing.Point(1, 27)
        Me.TabPage_GEOINT_INI_Erfassung.Name = "TabPage_GEOINT_INI_Erfassung"
        Me.TabPage_GEOINT_INI_Erfassung.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_GEOINT_INI_Erfassung.Size = New System.Drawing.Size(940, 302)
        Me.TabPage_GEOINT_INI_Erfassung.TabStop = True
        Me.TabPage_GEOINT_INI_Erfassung.Text = "Erfassung  "
        Me.chkGPS_Messung_schlechte_Epochen_verwerfen.SetBounds(36, 276, 250, 19) : Me.chkGPS_Messung_schlechte_Epochen_verwerfen.Name = "chkGPS_Messung_schlechte_Epochen_verwerfen"
        Me.chkGPS_Messung_schlechte_Epochen_verwerfen.Text = "schlechte Epochen verwerfen"
        Me.Label81.SetBounds(333, 144, 140, 13) : Me.Label81.Name = "Label81" : Me.Label81.Text = "Antennenhöhe:"
        Me.txtGPS_Antennenhöhe_Fix.SetBounds(478, 140, 55, 22) : Me.txtGPS_Antennenhöhe_Fix.Name = "txtGPS_Antennenhöhe_Fix"
        Me.txtGPS_Antennenhöhe_Fix.DecimalPlaces = 3 : Me.txtGPS_Antennenhöhe_Fix.Maximum = 100
        Me.txtGPS_Antennenhöhe_Fix.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.Label82.SetBounds(539, 144, 20, 13) : Me.Label82.Name = "Label82" : Me.Label82.Text = "m"
        Me.Label76.SetBounds(610, 31, 80, 13) : Me.Label76.Name = "Label76" : Me.Label76.Text = "Messung:"
        Me.tbFotos_Messung.SetBounds(700, 24, 150, 26) : Me.tbFotos_Messung.Name = "tbFotos_Messung"
        Me.tbFotos_Messung.Minimum = 1 : Me.tbFotos_Messung.Maximum = 100 : Me.tbFotos_Messung.TickFrequency = 10
        Me.lbFotos_Messung.SetBounds(860, 31, 50, 13) : Me.lbFotos_Messung.Name = "lbFotos_Messung"
        Me.Label78.SetBounds(610, 59, 80, 13) : Me.Label78.Name = "Label78" : Me.Label78.Text = "Projekt:"
        Me.tbFotos_Projekt.SetBounds(700, 52, 150, 26) : Me.tbFotos_Projekt.Name = "tbFotos_Projekt"
        Me.tbFotos_Projekt.Minimum = 1 : Me.tbFotos_Projekt.Maximum = 100 : Me.tbFotos_Projekt.TickFrequency = 10
        Me.lbFotos_Projekt.SetBounds(860, 59, 50, 13) : Me.lbFotos_Projekt.Name = "lbFotos_Projekt"
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.SetBounds(592, 86, 200, 13) : Me.Label14.Name = "Label14" : Me.Label14.Text = "GNSS - Mittelung:"
        Me.chkGPS_Mittelung_VRS.SetBounds(600, 104, 300, 19) : Me.chkGPS_Mittelung_VRS.Name = "chkGPS_Mittelung_VRS"
        Me.chkGPS_Mittelung_VRS.Text = "nur Messungen aus verschiedenen VRS-Verbindungen"
        Me.chkGPS_Mittelung_ZeitlicherAbstand.SetBounds(600, 126, 155, 19) : Me.chkGPS_Mittelung_ZeitlicherAbstand.Name = "chkGPS_Mittelung_ZeitlicherAbstand"
        Me.chkGPS_Mittelung_ZeitlicherAbstand.Text = "zeitlicher Abstand:"
        Me.txtGPS_Mittelung_ZeitlicherAbstand.SetBounds(760, 124, 55, 22) : Me.txtGPS_Mittelung_ZeitlicherAbstand.Name = "txtGPS_Mittelung_ZeitlicherAbstand"
        Me.txtGPS_Mittelung_ZeitlicherAbstand.Maximum = 1440
        Me.Label84.SetBounds(820, 128, 40, 13) : Me.Label84.Name = "Label84" : Me.Label84.Text = "Min."
        Me.Label99.SetBounds(620, 199, 130, 13) : Me.Label99.Name = "Label99" : Me.Label99.Text = "Punktcode:"
        Me.cmbAbsteckungPunktcode.SetBounds(760, 195, 141, 22) : Me.cmbAbsteckungPunktcode.Name = "cmbAbsteckungPunktcode"
        Me.cmbAbsteckungPunktcode.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbAbsteckungPunktcode.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {
            New Janus.Windows.EditControls.UIComboBoxItem("0", "Neubestimmung"),
            New Janus.Windows.EditControls.UIComboBoxItem("1", "Absteckung"),
            New Janus.Windows.EditControls.UIComboBoxItem("2", "Ignorieren")})
        Me.Label98.SetBounds(651, 280, 105, 13) : Me.Label98.Name = "Label98" : Me.Label98.Text = "Kompasskorrektur:"
        Me.cmbKompasskorrektur.SetBounds(760, 275, 100, 22) : Me.cmbKompasskorrektur.Name = "cmbKompasskorrektur"
        Me.cmbKompasskorrektur.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbKompasskorrektur.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {
            New Janus.Windows.EditControls.UIComboBoxItem("0", "0°"),
            New Janus.Windows.EditControls.UIComboBoxItem("90", "90°"),
            New Janus.Windows.EditControls.UIComboBoxItem("180", "180°"),
            New Janus.Windows.EditControls.UIComboBoxItem("270", "270°")})
        For Each Beschriftung As System.Windows.Forms.Label In New System.Windows.Forms.Label() {Me.Label2, Me.Label15, Me.Label17, Me.Label49, Me.Label50, Me.Label53,
                Me.Label54, Me.Label18, Me.Label19, Me.Label25, Me.Label37, Me.Label56, Me.Label81, Me.Label82, Me.Label76, Me.lbFotos_Messung, Me.Label78,
                Me.lbFotos_Projekt, Me.Label14, Me.Label84, Me.Label99, Me.Label98}
            Beschriftung.AutoSize = True
            Beschriftung.BackColor = System.Drawing.Color.Transparent
        Next
    End Sub

    Friend WithEvents colFehlergrenzeCombo As System.Windows.Forms.DataGridViewComboBoxColumn

End Class
