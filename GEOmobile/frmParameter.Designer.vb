Partial Class frmParameter
    Inherits MideVo_Controls.Form

    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtPNInkrement As ItemNumeric_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtKMQ As ItemTextBox_MideVo
    Friend WithEvents ItemPageBreak1 As ItemPageBreak_MideVo
    Friend WithEvents cmbLST As ItemCombobox_MideVo
    Friend WithEvents Item12 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item11 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbVorschrift As ItemCombobox_MideVo
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtmittlRechtswert As ItemNumeric_MideVo
    Friend WithEvents txtErdradius As ItemNumeric_MideVo
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtmittlGelHöhe As ItemNumeric_MideVo
    Friend WithEvents headerFakt As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbFehlergrenze As ItemCombobox_MideVo
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item13 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtoptionale_LST As ItemTextBox_MideVo
    Friend WithEvents cmdAuswahl As ItemLink_MideVo
    Friend WithEvents ItemPageBreak2 As ItemPageBreak_MideVo
    Friend WithEvents Item9 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbTachymetertyp As ItemCombobox_MideVo
    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbTachymeterSchnittstelle As ItemCombobox_MideVo
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbLinExzArt As ItemCombobox_MideVo
    Friend WithEvents Item15 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbSollwertabsteckung As ItemCombobox_MideVo
    Friend WithEvents Item16 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPageBreak3 As ItemPageBreak_MideVo
    Friend WithEvents ItemPageBreak4 As ItemPageBreak_MideVo
    Friend WithEvents cmbHST As ItemCombobox_MideVo
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item18 As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkVerbindungHalten As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents Item19 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemcmdBluetooth_Platzhalter As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item21 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdBluetooth As ItemLink_MideVo
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdmittlRechtswert As ItemLink_MideVo
    Friend WithEvents cmdmittlGelHöhe As ItemLink_MideVo
    Friend WithEvents Item23 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPolar_als_Standard As ItemLink_MideVo

    'Der Formular-Designer-Teil: die Einstellungsseiten Grundeinstellung, GNSS, Polar, Lagesystem,
    'Höhensystem und Disto (DetailView1, je Seite abgeschlossen durch ihren Seitenumbruch), OK und Abbrechen.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.DetailView1 = New DetailView_MideVo()
        Me.cmbUndulationstabelle = New ItemCombobox_MideVo()
        Me.Item34 = New Renvaren.Controls.DetailView.Item()
        Me.cmdHSTalsStandard = New ItemLink_MideVo()
        Me.cmdLSTalsStandard = New ItemLink_MideVo()
        Me.Item35 = New Renvaren.Controls.DetailView.Item()
        Me.itmHSTBeschreibung = New Renvaren.Controls.DetailView.Item()
        Me.ItemPageBreak_Disto = New ItemPageBreak_MideVo()
        Me.Item36 = New Renvaren.Controls.DetailView.Item()
        Me.cmbDistotyp = New ItemCombobox_MideVo()
        Me.Item37 = New Renvaren.Controls.DetailView.Item()
        Me.cmdDisto_Bluetooth = New ItemLink_MideVo()
        Me.cmdDisto_als_Standard = New ItemLink_MideVo()
        Me.Item38 = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNInkrement = New ItemNumeric_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.txtKMQ = New ItemTextBox_MideVo()
        Me.ItemPageBreak1 = New ItemPageBreak_MideVo()
        Me.cmbLST = New ItemCombobox_MideVo()
        Me.Item12 = New Renvaren.Controls.DetailView.Item()
        Me.Item11 = New Renvaren.Controls.DetailView.Item()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.cmbVorschrift = New ItemCombobox_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.txtmittlRechtswert = New ItemNumeric_MideVo()
        Me.txtErdradius = New ItemNumeric_MideVo()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.txtmittlGelHöhe = New ItemNumeric_MideVo()
        Me.headerFakt = New Renvaren.Controls.DetailView.Item()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.cmbFehlergrenze = New ItemCombobox_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.Item13 = New Renvaren.Controls.DetailView.Item()
        Me.txtoptionale_LST = New ItemTextBox_MideVo()
        Me.cmdAuswahl = New ItemLink_MideVo()
        Me.ItemPageBreak2 = New ItemPageBreak_MideVo()
        Me.Item9 = New Renvaren.Controls.DetailView.Item()
        Me.cmbTachymetertyp = New ItemCombobox_MideVo()
        Me.Item10 = New Renvaren.Controls.DetailView.Item()
        Me.cmbTachymeterSchnittstelle = New ItemCombobox_MideVo()
        Me.Item14 = New Renvaren.Controls.DetailView.Item()
        Me.cmbLinExzArt = New ItemCombobox_MideVo()
        Me.Item15 = New Renvaren.Controls.DetailView.Item()
        Me.cmbSollwertabsteckung = New ItemCombobox_MideVo()
        Me.Item16 = New Renvaren.Controls.DetailView.Item()
        Me.ItemPageBreak3 = New ItemPageBreak_MideVo()
        Me.ItemPageBreak4 = New ItemPageBreak_MideVo()
        Me.cmbHST = New ItemCombobox_MideVo()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.Item18 = New Renvaren.Controls.DetailView.Item()
        Me.chkVerbindungHalten = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item19 = New Renvaren.Controls.DetailView.Item()
        Me.ItemcmdBluetooth_Platzhalter = New Renvaren.Controls.DetailView.Item()
        Me.Item21 = New Renvaren.Controls.DetailView.Item()
        Me.cmdBluetooth = New ItemLink_MideVo()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdmittlRechtswert = New ItemLink_MideVo()
        Me.cmdmittlGelHöhe = New ItemLink_MideVo()
        Me.Item23 = New Renvaren.Controls.DetailView.Item()
        Me.cmdPolar_als_Standard = New ItemLink_MideVo()
        Me.Item17 = New Renvaren.Controls.DetailView.Item()
        Me.Item22 = New Renvaren.Controls.DetailView.Item()
        Me.cmbSpeichernVorwahl = New ItemCombobox_MideVo()
        Me.cmbFunkLinknummer = New ItemCombobox_MideVo()
        Me.ItemPageBreak_MideVo1 = New ItemPageBreak_MideVo()
        Me.Item28 = New Renvaren.Controls.DetailView.Item()
        Me.cmbGNSS_Antenne = New ItemCombobox_MideVo()
        Me.cmbGNSS_Schnittstelle = New ItemCombobox_MideVo()
        Me.cmdGNSS_Schnittstelle_Konfigurieren = New ItemLink_MideVo()
        Me.ItemGNSS_Trenner_1 = New Renvaren.Controls.DetailView.Item()
        Me.cmbGNSS_Internetzugang = New ItemCombobox_MideVo()
        Me.ItemGNSS_Trenner_2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdGNSS_INET_neu = New ItemLink_MideVo()
        Me.cmdGNSS_INET_bearbeiten = New ItemLink_MideVo()
        Me.cmdGNSS_INET_löschen = New ItemLink_MideVo()
        Me.ItemGNSS_Trenner_3 = New Renvaren.Controls.DetailView.Item()
        Me.ItemGNSS_Trenner_4 = New Renvaren.Controls.DetailView.Item()
        Me.cmbGNSS_RTK_Profil = New ItemCombobox_MideVo()
        Me.ItemGNSS_Trenner_5 = New Renvaren.Controls.DetailView.Item()
        Me.ItemGNSS_Trenner_6 = New Renvaren.Controls.DetailView.Item()
        Me.cmdGNSS_RTK_neu = New ItemLink_MideVo()
        Me.cmdGNSS_RTK_bearbeiten = New ItemLink_MideVo()
        Me.cmdGNSS_RTK_löschen = New ItemLink_MideVo()
        Me.ItemGNSS_Trenner_7 = New Renvaren.Controls.DetailView.Item()
        Me.cmdGNSS_Einstellungen = New ItemLink_MideVo()
        Me.cmdGNSS_Verbindung = New ItemLink_MideVo()
        Me.Item20 = New Renvaren.Controls.DetailView.Item()
        Me.cmdGNSS_als_Standard = New ItemLink_MideVo()
        Me.txtGNSS_Seriennummer = New ItemTextBox_MideVo()
        Me.Item24 = New Renvaren.Controls.DetailView.Item()
        Me.Item25 = New Renvaren.Controls.DetailView.Item()
        Me.Item26 = New Renvaren.Controls.DetailView.Item()
        Me.Item27 = New Renvaren.Controls.DetailView.Item()
        Me.cmdGrund_als_Standard = New ItemLink_MideVo()
        Me.txtPNR_als_nächstes = New ItemTextBox_MideVo()
        Me.Item29 = New Renvaren.Controls.DetailView.Item()
        Me.ItemGNSS_SchnittstelleTrenner = New Renvaren.Controls.DetailView.Item()
        Me.ItemTrenner_Erdradius = New Renvaren.Controls.DetailView.Item()
        Me.ItemTrenner_Faktor = New Renvaren.Controls.DetailView.Item()
        Me.Item30 = New Renvaren.Controls.DetailView.Item()
        Me.chkErsterStandpunktÖrtlich_Codierung_auswerten = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item31 = New Renvaren.Controls.DetailView.Item()
        Me.cmbPNR_als_nächstes = New ItemCombobox_MideVo()
        Me.Item32 = New Renvaren.Controls.DetailView.Item()
        Me.cmbBundesland = New ItemCombobox_MideVo()
        Me.cmbFunkKanal = New ItemCombobox_MideVo()
        Me.cmbFunkNetzwerkID = New ItemCombobox_MideVo()
        Me.ItemGNSS_Platzhalter = New Renvaren.Controls.DetailView.Item()
        Me.Item33 = New Renvaren.Controls.DetailView.Item()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagesLocation = Renvaren.Controls.DetailView.RenvarenPagesLocation.Top
        Me.DetailView1.Size = New System.Drawing.Size(320, 205)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.txtPNInkrement)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.txtKMQ)
        Me.DetailView1.Items.Add(Me.txtPNR_als_nächstes)
        Me.DetailView1.Items.Add(Me.cmbPNR_als_nächstes)
        Me.DetailView1.Items.Add(Me.Item31)
        Me.DetailView1.Items.Add(Me.cmbSpeichernVorwahl)
        Me.DetailView1.Items.Add(Me.Item32)
        Me.DetailView1.Items.Add(Me.cmbBundesland)
        Me.DetailView1.Items.Add(Me.Item30)
        Me.DetailView1.Items.Add(Me.chkErsterStandpunktÖrtlich_Codierung_auswerten)
        Me.DetailView1.Items.Add(Me.Item29)
        Me.DetailView1.Items.Add(Me.cmdGrund_als_Standard)
        Me.DetailView1.Items.Add(Me.Item17)
        Me.DetailView1.Items.Add(Me.Item22)
        Me.DetailView1.Items.Add(Me.ItemPageBreak1)
        Me.DetailView1.Items.Add(Me.Item28)
        Me.DetailView1.Items.Add(Me.cmbGNSS_Antenne)
        Me.DetailView1.Items.Add(Me.cmbGNSS_Schnittstelle)
        Me.DetailView1.Items.Add(Me.ItemGNSS_SchnittstelleTrenner)
        Me.DetailView1.Items.Add(Me.cmdGNSS_Schnittstelle_Konfigurieren)
        Me.DetailView1.Items.Add(Me.ItemGNSS_Trenner_1)
        Me.DetailView1.Items.Add(Me.cmbGNSS_Internetzugang)
        Me.DetailView1.Items.Add(Me.ItemGNSS_Trenner_2)
        Me.DetailView1.Items.Add(Me.cmdGNSS_INET_neu)
        Me.DetailView1.Items.Add(Me.cmdGNSS_INET_bearbeiten)
        Me.DetailView1.Items.Add(Me.cmdGNSS_INET_löschen)
        Me.DetailView1.Items.Add(Me.ItemGNSS_Trenner_3)
        Me.DetailView1.Items.Add(Me.ItemGNSS_Trenner_4)
        Me.DetailView1.Items.Add(Me.cmbGNSS_RTK_Profil)
        Me.DetailView1.Items.Add(Me.ItemGNSS_Trenner_5)
        Me.DetailView1.Items.Add(Me.ItemGNSS_Trenner_6)
        Me.DetailView1.Items.Add(Me.cmdGNSS_RTK_neu)
        Me.DetailView1.Items.Add(Me.cmdGNSS_RTK_bearbeiten)
        Me.DetailView1.Items.Add(Me.cmdGNSS_RTK_löschen)
        Me.DetailView1.Items.Add(Me.ItemGNSS_Trenner_7)
        Me.DetailView1.Items.Add(Me.cmdGNSS_Einstellungen)
        Me.DetailView1.Items.Add(Me.cmdGNSS_Verbindung)
        Me.DetailView1.Items.Add(Me.Item20)
        Me.DetailView1.Items.Add(Me.txtGNSS_Seriennummer)
        Me.DetailView1.Items.Add(Me.ItemGNSS_Platzhalter)
        Me.DetailView1.Items.Add(Me.cmdGNSS_als_Standard)
        Me.DetailView1.Items.Add(Me.Item24)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo1)
        Me.DetailView1.Items.Add(Me.Item9)
        Me.DetailView1.Items.Add(Me.cmbTachymetertyp)
        Me.DetailView1.Items.Add(Me.Item10)
        Me.DetailView1.Items.Add(Me.cmbTachymeterSchnittstelle)
        Me.DetailView1.Items.Add(Me.Item18)
        Me.DetailView1.Items.Add(Me.chkVerbindungHalten)
        Me.DetailView1.Items.Add(Me.Item19)
        Me.DetailView1.Items.Add(Me.ItemcmdBluetooth_Platzhalter)
        Me.DetailView1.Items.Add(Me.cmdBluetooth)
        Me.DetailView1.Items.Add(Me.cmbFunkLinknummer)
        Me.DetailView1.Items.Add(Me.cmbFunkKanal)
        Me.DetailView1.Items.Add(Me.cmbFunkNetzwerkID)
        Me.DetailView1.Items.Add(Me.Item14)
        Me.DetailView1.Items.Add(Me.cmbLinExzArt)
        Me.DetailView1.Items.Add(Me.Item15)
        Me.DetailView1.Items.Add(Me.cmbSollwertabsteckung)
        Me.DetailView1.Items.Add(Me.Item16)
        Me.DetailView1.Items.Add(Me.Item21)
        Me.DetailView1.Items.Add(Me.Item23)
        Me.DetailView1.Items.Add(Me.cmdPolar_als_Standard)
        Me.DetailView1.Items.Add(Me.Item25)
        Me.DetailView1.Items.Add(Me.ItemPageBreak2)
        Me.DetailView1.Items.Add(Me.Item12)
        Me.DetailView1.Items.Add(Me.cmbLST)
        Me.DetailView1.Items.Add(Me.Item11)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.cmbVorschrift)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.txtmittlRechtswert)
        Me.DetailView1.Items.Add(Me.cmdmittlRechtswert)
        Me.DetailView1.Items.Add(Me.ItemTrenner_Erdradius)
        Me.DetailView1.Items.Add(Me.txtErdradius)
        Me.DetailView1.Items.Add(Me.ItemTrenner_Faktor)
        Me.DetailView1.Items.Add(Me.headerFakt)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.cmbFehlergrenze)
        Me.DetailView1.Items.Add(Me.Item7)
        Me.DetailView1.Items.Add(Me.Item13)
        Me.DetailView1.Items.Add(Me.txtoptionale_LST)
        Me.DetailView1.Items.Add(Me.cmdAuswahl)
        Me.DetailView1.Items.Add(Me.Item26)
        Me.DetailView1.Items.Add(Me.cmdLSTalsStandard)
        Me.DetailView1.Items.Add(Me.Item33)
        Me.DetailView1.Items.Add(Me.ItemPageBreak3)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.cmbHST)
        Me.DetailView1.Items.Add(Me.itmHSTBeschreibung)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.txtmittlGelHöhe)
        Me.DetailView1.Items.Add(Me.cmdmittlGelHöhe)
        Me.DetailView1.Items.Add(Me.Item34)
        Me.DetailView1.Items.Add(Me.cmbUndulationstabelle)
        Me.DetailView1.Items.Add(Me.Item35)
        Me.DetailView1.Items.Add(Me.cmdHSTalsStandard)
        Me.DetailView1.Items.Add(Me.Item27)
        Me.DetailView1.Items.Add(Me.ItemPageBreak4)
        Me.DetailView1.Items.Add(Me.Item36)
        Me.DetailView1.Items.Add(Me.cmbDistotyp)
        Me.DetailView1.Items.Add(Me.Item37)
        Me.DetailView1.Items.Add(Me.cmdDisto_Bluetooth)
        Me.DetailView1.Items.Add(Me.cmdDisto_als_Standard)
        Me.DetailView1.Items.Add(Me.Item38)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_Disto)
        '
        'Seite Grundeinstellung
        '
        Me.Item1.Name = "Item1"
        Me.Item1.Label = "Grundeinstellungen"
        Me.Item1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.txtPNInkrement.Name = "txtPNInkrement"
        Me.txtPNInkrement.Label = "PNR-Inkrement:"
        Me.Item2.Name = "Item2"
        Me.txtKMQ.Name = "txtKMQ"
        Me.txtKMQ.Label = "KMQ:"
        Me.txtPNR_als_nächstes.Name = "txtPNR_als_nächstes"
        Me.txtPNR_als_nächstes.Label = "nächste Neu-PNR:"
        Me.cmbPNR_als_nächstes.Name = "cmbPNR_als_nächstes"
        Me.cmbPNR_als_nächstes.Label = "Nummernbereich:"
        Me.cmbPNR_als_nächstes.StringData = New String() {"Bereich 1", "Bereich 2", "Bereich 3", "Bereich 4", "Bereich 5", "Bereich 6", "Bereich 7", "Bereich 8", "Bereich 9"}
        Me.Item31.Name = "Item31"
        Me.cmbSpeichernVorwahl.Name = "cmbSpeichernVorwahl"
        Me.cmbSpeichernVorwahl.Label = "Berechnungen:"
        Me.cmbSpeichernVorwahl.StringData = New String() {"speichern", "nicht speichern"}
        Me.Item32.Name = "Item32"
        Me.cmbBundesland.Name = "cmbBundesland"
        Me.cmbBundesland.Label = "Bundesland:"
        Me.cmbBundesland.StringData = New String() {"BW", "BY", "BE", "BB", "HB", "HH", "HE", "MV", "NI", "NW", "RP", "SL", "SN", "ST", "SH", "TH"}
        Me.Item30.Name = "Item30"
        Me.chkErsterStandpunktÖrtlich_Codierung_auswerten.Name = "chkErsterStandpunktÖrtlich_Codierung_auswerten"
        Me.chkErsterStandpunktÖrtlich_Codierung_auswerten.Label = "1. Standpunkt:"
        Me.chkErsterStandpunktÖrtlich_Codierung_auswerten.Text = "örtlich nach Codierung"
        Me.Item29.Name = "Item29"
        Me.cmdGrund_als_Standard.Name = "cmdGrund_als_Standard"
        Me.cmdGrund_als_Standard.Text = "als Standard speichern"
        Me.Item17.Name = "Item17"
        Me.Item22.Name = "Item22"
        Me.ItemPageBreak1.Name = "ItemPageBreak1"
        Me.ItemPageBreak1.Text = "     Grundeinstellung     "
        '
        'Seite GNSS
        '
        Me.Item28.Name = "Item28"
        Me.Item28.Label = "GNSS"
        Me.Item28.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.cmbGNSS_Antenne.Name = "cmbGNSS_Antenne"
        Me.cmbGNSS_Antenne.Label = "Antenne:"
        Me.cmbGNSS_Schnittstelle.Name = "cmbGNSS_Schnittstelle"
        Me.cmbGNSS_Schnittstelle.Label = "Schnittstelle:"
        Me.ItemGNSS_SchnittstelleTrenner.Name = "ItemGNSS_SchnittstelleTrenner"
        Me.cmdGNSS_Schnittstelle_Konfigurieren.Name = "cmdGNSS_Schnittstelle_Konfigurieren"
        Me.cmdGNSS_Schnittstelle_Konfigurieren.Text = "Schnittstelle konfigurieren"
        Me.ItemGNSS_Trenner_1.Name = "ItemGNSS_Trenner_1"
        Me.cmbGNSS_Internetzugang.Name = "cmbGNSS_Internetzugang"
        Me.cmbGNSS_Internetzugang.Label = "Internetzugang:"
        Me.ItemGNSS_Trenner_2.Name = "ItemGNSS_Trenner_2"
        Me.cmdGNSS_INET_neu.Name = "cmdGNSS_INET_neu"
        Me.cmdGNSS_INET_neu.Text = "neu"
        Me.cmdGNSS_INET_bearbeiten.Name = "cmdGNSS_INET_bearbeiten"
        Me.cmdGNSS_INET_bearbeiten.Text = "bearbeiten"
        Me.cmdGNSS_INET_löschen.Name = "cmdGNSS_INET_löschen"
        Me.cmdGNSS_INET_löschen.Text = "löschen"
        Me.ItemGNSS_Trenner_3.Name = "ItemGNSS_Trenner_3"
        Me.ItemGNSS_Trenner_4.Name = "ItemGNSS_Trenner_4"
        Me.cmbGNSS_RTK_Profil.Name = "cmbGNSS_RTK_Profil"
        Me.cmbGNSS_RTK_Profil.Label = "RTK-Profil:"
        Me.ItemGNSS_Trenner_5.Name = "ItemGNSS_Trenner_5"
        Me.ItemGNSS_Trenner_6.Name = "ItemGNSS_Trenner_6"
        Me.cmdGNSS_RTK_neu.Name = "cmdGNSS_RTK_neu"
        Me.cmdGNSS_RTK_neu.Text = "neu"
        Me.cmdGNSS_RTK_bearbeiten.Name = "cmdGNSS_RTK_bearbeiten"
        Me.cmdGNSS_RTK_bearbeiten.Text = "bearbeiten"
        Me.cmdGNSS_RTK_löschen.Name = "cmdGNSS_RTK_löschen"
        Me.cmdGNSS_RTK_löschen.Text = "löschen"
        Me.ItemGNSS_Trenner_7.Name = "ItemGNSS_Trenner_7"
        Me.cmdGNSS_Einstellungen.Name = "cmdGNSS_Einstellungen"
        Me.cmdGNSS_Einstellungen.Text = "GNSS-Einstellungen"
        Me.cmdGNSS_Verbindung.Name = "cmdGNSS_Verbindung"
        Me.cmdGNSS_Verbindung.Text = "Verbindung testen"
        Me.Item20.Name = "Item20"
        Me.txtGNSS_Seriennummer.Name = "txtGNSS_Seriennummer"
        Me.txtGNSS_Seriennummer.Label = "Seriennummer:"
        Me.ItemGNSS_Platzhalter.Name = "ItemGNSS_Platzhalter"
        Me.cmdGNSS_als_Standard.Name = "cmdGNSS_als_Standard"
        Me.cmdGNSS_als_Standard.Text = "als Standard speichern"
        Me.Item24.Name = "Item24"
        Me.ItemPageBreak_MideVo1.Name = "ItemPageBreak_MideVo1"
        Me.ItemPageBreak_MideVo1.Text = "     GNSS     "
        '
        'Seite Polar
        '
        Me.Item9.Name = "Item9"
        Me.Item9.Label = "Tachymeter"
        Me.Item9.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.cmbTachymetertyp.Name = "cmbTachymetertyp"
        Me.cmbTachymetertyp.Label = "Tachymeter:"
        Me.Item10.Name = "Item10"
        Me.cmbTachymeterSchnittstelle.Name = "cmbTachymeterSchnittstelle"
        Me.cmbTachymeterSchnittstelle.Label = "Schnittstelle:"
        Me.Item18.Name = "Item18"
        Me.chkVerbindungHalten.Name = "chkVerbindungHalten"
        Me.chkVerbindungHalten.Label = "Verbindung:"
        Me.chkVerbindungHalten.Text = "Verbindung halten"
        Me.Item19.Name = "Item19"
        Me.ItemcmdBluetooth_Platzhalter.Name = "ItemcmdBluetooth_Platzhalter"
        Me.cmdBluetooth.Name = "cmdBluetooth"
        Me.cmdBluetooth.Text = "Bluetooth-Gerät wählen"
        Me.cmbFunkLinknummer.Name = "cmbFunkLinknummer"
        Me.cmbFunkLinknummer.Label = "Linknummer:"
        Me.cmbFunkLinknummer.StringData = New String() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"}
        Me.cmbFunkKanal.Name = "cmbFunkKanal"
        Me.cmbFunkKanal.Label = "Funkkanal:"
        Me.cmbFunkNetzwerkID.Name = "cmbFunkNetzwerkID"
        Me.cmbFunkNetzwerkID.Label = "Netzwerk-ID:"
        Me.Item14.Name = "Item14"
        Me.cmbLinExzArt.Name = "cmbLinExzArt"
        Me.cmbLinExzArt.Label = "lin. Exzentrum:"
        Me.cmbLinExzArt.StringData = New String() {"LExz. schräg", "LExz. schräg (x)"}
        Me.Item15.Name = "Item15"
        Me.cmbSollwertabsteckung.Name = "cmbSollwertabsteckung"
        Me.cmbSollwertabsteckung.Label = "Sollwertabsteckung:"
        Me.cmbSollwertabsteckung.StringData = New String() {"aus", "ein"}
        Me.Item16.Name = "Item16"
        Me.Item21.Name = "Item21"
        Me.Item23.Name = "Item23"
        Me.cmdPolar_als_Standard.Name = "cmdPolar_als_Standard"
        Me.cmdPolar_als_Standard.Text = "als Standard speichern"
        Me.Item25.Name = "Item25"
        Me.ItemPageBreak2.Name = "ItemPageBreak2"
        Me.ItemPageBreak2.Text = "     Polar     "
        '
        'Seite Lagesystem
        '
        Me.Item12.Name = "Item12"
        Me.Item12.Label = "Lagesystem"
        Me.Item12.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.cmbLST.Name = "cmbLST"
        Me.cmbLST.Label = "LST:"
        Me.Item11.Name = "Item11"
        Me.Item3.Name = "Item3"
        Me.cmbVorschrift.Name = "cmbVorschrift"
        Me.cmbVorschrift.Label = "Abbildung:"
        Me.cmbVorschrift.StringData = New String() {"Gauß-Krüger", "UTM", "Kreis"}
        Me.Item4.Name = "Item4"
        Me.txtmittlRechtswert.Name = "txtmittlRechtswert"
        Me.txtmittlRechtswert.Label = "mittl. Rechtswert:"
        Me.cmdmittlRechtswert.Name = "cmdmittlRechtswert"
        Me.cmdmittlRechtswert.Text = "berechnen"
        Me.ItemTrenner_Erdradius.Name = "ItemTrenner_Erdradius"
        Me.txtErdradius.Name = "txtErdradius"
        Me.txtErdradius.Label = "Erdradius:"
        Me.ItemTrenner_Faktor.Name = "ItemTrenner_Faktor"
        Me.headerFakt.Name = "headerFakt"
        Me.headerFakt.Label = "Faktor:"
        Me.Item6.Name = "Item6"
        Me.cmbFehlergrenze.Name = "cmbFehlergrenze"
        Me.cmbFehlergrenze.Label = "Fehlergrenzen:"
        Me.Item7.Name = "Item7"
        Me.Item13.Name = "Item13"
        Me.txtoptionale_LST.Name = "txtoptionale_LST"
        Me.txtoptionale_LST.Label = "optionale LST:"
        Me.cmdAuswahl.Name = "cmdAuswahl"
        Me.cmdAuswahl.Text = "auswählen"
        Me.Item26.Name = "Item26"
        Me.cmdLSTalsStandard.Name = "cmdLSTalsStandard"
        Me.cmdLSTalsStandard.Text = "als Standard speichern"
        Me.Item33.Name = "Item33"
        Me.ItemPageBreak3.Name = "ItemPageBreak3"
        Me.ItemPageBreak3.Text = "     Lagesystem     "
        '
        'Seite Höhensystem
        '
        Me.Item8.Name = "Item8"
        Me.Item8.Label = "Höhensystem"
        Me.Item8.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.cmbHST.Name = "cmbHST"
        Me.cmbHST.Label = "HST:"
        Me.itmHSTBeschreibung.Name = "itmHSTBeschreibung"
        Me.itmHSTBeschreibung.Label = " "
        Me.Item5.Name = "Item5"
        Me.txtmittlGelHöhe.Name = "txtmittlGelHöhe"
        Me.txtmittlGelHöhe.Label = "mittl. Geländehöhe:"
        Me.cmdmittlGelHöhe.Name = "cmdmittlGelHöhe"
        Me.cmdmittlGelHöhe.Text = "berechnen"
        Me.Item34.Name = "Item34"
        Me.cmbUndulationstabelle.Name = "cmbUndulationstabelle"
        Me.cmbUndulationstabelle.Label = "Undulation:"
        Me.Item35.Name = "Item35"
        Me.cmdHSTalsStandard.Name = "cmdHSTalsStandard"
        Me.cmdHSTalsStandard.Text = "als Standard speichern"
        Me.Item27.Name = "Item27"
        Me.ItemPageBreak4.Name = "ItemPageBreak4"
        Me.ItemPageBreak4.Text = "     Höhensystem     "
        '
        'Seite Disto
        '
        Me.Item36.Name = "Item36"
        Me.Item36.Label = "Disto"
        Me.Item36.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.cmbDistotyp.Name = "cmbDistotyp"
        Me.cmbDistotyp.Label = "Disto:"
        Me.Item37.Name = "Item37"
        Me.cmdDisto_Bluetooth.Name = "cmdDisto_Bluetooth"
        Me.cmdDisto_Bluetooth.Text = "Bluetooth-Gerät wählen"
        Me.cmdDisto_als_Standard.Name = "cmdDisto_als_Standard"
        Me.cmdDisto_als_Standard.Text = "als Standard speichern"
        Me.Item38.Name = "Item38"
        Me.ItemPageBreak_Disto.Name = "ItemPageBreak_Disto"
        Me.ItemPageBreak_Disto.Text = "     Disto     "
        Me.cmbPNR_als_nächstes.Visible = False
        '
        'cmdOK, cmdAbbrechen
        '
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(133, 208)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(90, 29)
        Me.cmdOK.Text = "OK"
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(228, 208)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(90, 29)
        Me.cmdAbbrechen.Text = "Abbrechen"
        '
        'frmParameter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmParameter"
        Me.Text = "Parameter"
        Me.ResumeLayout(False)
    End Sub

End Class
