Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.lbVerbindungsstatus = New System.Windows.Forms.Label()
        Me.TabControl1 = New Janus.Windows.UI.Tab.UITab()
        Me.TabPage_GEOINT_INI_allgemein = New Janus.Windows.UI.Tab.UITabPage()
        Me.chkAuswertung_Standpunkt_ohne_Ziele = New Janus.Windows.EditControls.UICheckBox()
        Me.cmdSicherungsverzeichnis = New Janus.Windows.EditControls.UIButton()
        Me.txtSicherungsverzeichnis = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lbSicherungsverzeichnis = New System.Windows.Forms.Label()
        Me.cmbSicherungsintervall = New Janus.Windows.EditControls.UIComboBox()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.cmbSicherungslaufwerk = New Janus.Windows.EditControls.UIComboBox()
        Me.lbSicherungslaufwerk = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkProjekteSichern = New Janus.Windows.EditControls.UICheckBox()
        Me.chkGPS_PunkteSortiertExportieren = New Janus.Windows.EditControls.UICheckBox()
        Me.pnlEingabe_Sonderfälle = New System.Windows.Forms.Panel()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.cmbBildschirmTastatur = New Janus.Windows.EditControls.UIComboBox()
        Me.chkTastenton = New Janus.Windows.EditControls.UICheckBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.chkDatenaustausch_Kontrollpunkt_Prüfung = New Janus.Windows.EditControls.UICheckBox()
        Me.chkGrafik_Farbe_anhand_DES = New Janus.Windows.EditControls.UICheckBox()
        Me.chkInternesGPSnutzen = New Janus.Windows.EditControls.UICheckBox()
        Me.chkKontrollpunkt_anbieten = New Janus.Windows.EditControls.UICheckBox()
        Me.chkPNR_OA_Automatik_je_Objektart = New Janus.Windows.EditControls.UICheckBox()
        Me.cmbPNRFelder_GST_anzeigen = New Janus.Windows.EditControls.UIComboBox()
        Me.cmbPunktliste_GST_anzeigen = New Janus.Windows.EditControls.UIComboBox()
        Me.chkAuswertung_erster_Standpunkt_örtlich = New Janus.Windows.EditControls.UICheckBox()
        Me.chkPNRFelder_GST_anzeigen = New Janus.Windows.EditControls.UICheckBox()
        Me.chkAuswahllisten_Auswahl_merken = New Janus.Windows.EditControls.UICheckBox()
        Me.chkPunktliste_GST_anzeigen = New Janus.Windows.EditControls.UICheckBox()
        Me.chkAuswertung_Mittelung_Punktcodes = New Janus.Windows.EditControls.UICheckBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.cmbVorwahlBerechnung = New Janus.Windows.EditControls.UIComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtPNR_Inkrement = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtErdradius = New GalriZo.frmMain.NumericUpDownGIM()
        Me.cmbBeziehung_SY_BEM = New Janus.Windows.EditControls.UIComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cmbBundesland = New Janus.Windows.EditControls.UIComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.chkDatenbankenKomprimieren = New Janus.Windows.EditControls.UICheckBox()
        Me.cmbArtDerRestklaffenverteilung = New Janus.Windows.EditControls.UIComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtPNRSuchradius = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage_GEOINT_INI_Erfassung = New Janus.Windows.UI.Tab.UITabPage()
        Me.chkGPS_Messung_schlechte_Epochen_verwerfen = New Janus.Windows.EditControls.UICheckBox()
        Me.cmbAbsteckungPunktcode = New Janus.Windows.EditControls.UIComboBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.tbFotos_Messung = New Janus.Windows.EditControls.UITrackBar()
        Me.lbFotos_Messung = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.tbFotos_Projekt = New Janus.Windows.EditControls.UITrackBar()
        Me.lbFotos_Projekt = New System.Windows.Forms.Label()
        Me.cmbKompasskorrektur = New Janus.Windows.EditControls.UIComboBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.txtGPS_Mittelung_ZeitlicherAbstand = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.chkGPS_Mittelung_ZeitlicherAbstand = New Janus.Windows.EditControls.UICheckBox()
        Me.chkGPS_Mittelung_VRS = New Janus.Windows.EditControls.UICheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.txtGPS_Antennenhöhe_Fix = New GalriZo.frmMain.NumericUpDownGIM()
        Me.chkGPS_Antennenhöhe_Fix = New Janus.Windows.EditControls.UICheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbGPS_DefaultGST = New Janus.Windows.EditControls.UIComboBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.chkAbsteckung_PNR_ZuschlagAbfragen = New Janus.Windows.EditControls.UICheckBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtGPS_Messung_Messungsverzögerung = New GalriZo.frmMain.NumericUpDownGIM()
        Me.cmbEMessung_Winkel = New Janus.Windows.EditControls.UIComboBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.txtGPS_Einzelmessung_im_Durchmesser = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.txtGPS_Nachmessung_Anzahl = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtAbsteckung_PNR_Zuschlag = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtGPS_Messung_automatisch_beenden_Epochen = New GalriZo.frmMain.NumericUpDownGIM()
        Me.chkGPS_Messung_automatisch_beenden = New Janus.Windows.EditControls.UICheckBox()
        Me.chkKanal_FehlerVerteilen = New Janus.Windows.EditControls.UICheckBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtKanal_KonstanterAbstand = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtKanal_Fehlertoleranz = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtKanal_Prismenabstand = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtGPS_Höhenoffset = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtGPS_Elevationsmaske = New GalriZo.frmMain.NumericUpDownGIM()
        Me.cmbGPS_Kontrolle_DOP = New Janus.Windows.EditControls.UIComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtGPS_Kontrolle_DOP = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtGPS_Kontrolle_KQ = New GalriZo.frmMain.NumericUpDownGIM()
        Me.cmbGPS_Kontrolle_Qualität = New Janus.Windows.EditControls.UIComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TabPage_Meßstapel_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.DataGridView_Meßstapel = New System.Windows.Forms.DataGridView()
        Me.TabPage_GEOINT_INI_Grafik = New Janus.Windows.UI.Tab.UITabPage()
        Me.lbGrafik_Schnittstelle = New System.Windows.Forms.Label()
        Me.cmbGrafik_Schnittstelle = New Janus.Windows.EditControls.UIComboBox()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbGrafik_Punktauswahl_AltNeu = New Janus.Windows.EditControls.UIComboBox()
        Me.cmbLiniensortierung = New Janus.Windows.EditControls.UIComboBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.txtHilfspunkte_GST = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cmbLinienart_Standard = New Janus.Windows.EditControls.UIComboBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.txtGrafik_Umringsfaktor_Berechnungszoom = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.txtGrafik_Details = New GalriZo.frmMain.NumericUpDownGIM()
        Me.chkHilfspunkte_Suchen = New Janus.Windows.EditControls.UICheckBox()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.txtHilfspunkte_StartPNR = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cmdLinienarten_G8L_importieren = New Janus.Windows.EditControls.UIButton()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtTextMaximalgröße = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtLinieMaximalbreite = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTextMinimalgröße = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPunktMaximalgröße = New GalriZo.frmMain.NumericUpDownGIM()
        Me.TabPage_AUTOgraf = New Janus.Windows.UI.Tab.UITabPage()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.cmbLinienart_SY_6 = New Janus.Windows.EditControls.UIComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.txtSY6 = New GalriZo.frmMain.NumericUpDownGIM()
        Me.DataGridView_AUTOgraf = New System.Windows.Forms.DataGridView()
        Me.cStartcode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLinienart = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cVorschau = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.cmbLinienart_SY_31_32 = New Janus.Windows.EditControls.UIComboBox()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.txtSY32 = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.txtSY31 = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.txtSY83 = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.txtSY82 = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.txtSY81 = New GalriZo.frmMain.NumericUpDownGIM()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.TabPage_LST_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.DataGridView_LST = New System.Windows.Forms.DataGridView()
        Me.TabPage_HST_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.DataGridView_HST = New System.Windows.Forms.DataGridView()
        Me.TabPage_RH_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.DataGridView_AH_RH = New System.Windows.Forms.DataGridView()
        Me.TabPage_Exzentren_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.DataGridView_Exzentren = New System.Windows.Forms.DataGridView()
        Me.TabPage_Prismen_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.DataGridView_Prismen = New System.Windows.Forms.DataGridView()
        Me.TabPage_Bemerkungen_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.DataGridView_Bemerkungen = New System.Windows.Forms.DataGridView()
        Me.TabPage_SY_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.DataGridView_SY = New System.Windows.Forms.DataGridView()
        Me.TabPage_ABM_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.DataGridView_ABM = New System.Windows.Forms.DataGridView()
        Me.TabPage_DES_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.txtDES_Farbe_5 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.cmdDES_Farbe_5 = New Janus.Windows.EditControls.UIButton()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.txtDES_Farbe_4 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.cmdDES_Farbe_4 = New Janus.Windows.EditControls.UIButton()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.txtDES_Farbe_3 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.cmdDES_Farbe_3 = New Janus.Windows.EditControls.UIButton()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.txtDES_Farbe_2 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.cmdDES_Farbe_2 = New Janus.Windows.EditControls.UIButton()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.txtDES_Farbe_1 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.cmdDES_Farbe_1 = New Janus.Windows.EditControls.UIButton()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.DataGridView_DES = New System.Windows.Forms.DataGridView()
        Me.TabPage_GST_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.txtGST_Farbe_5 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.cmdGST_Farbe_5 = New Janus.Windows.EditControls.UIButton()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.txtGST_Farbe_4 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.cmdGST_Farbe_4 = New Janus.Windows.EditControls.UIButton()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.txtGST_Farbe_3 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.cmdGST_Farbe_3 = New Janus.Windows.EditControls.UIButton()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txtGST_Farbe_2 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.cmdGST_Farbe_2 = New Janus.Windows.EditControls.UIButton()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtGST_Farbe_1 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.cmdGST_Farbe_1 = New Janus.Windows.EditControls.UIButton()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.DataGridView_GST = New System.Windows.Forms.DataGridView()
        Me.TabPage_KST_XML = New Janus.Windows.UI.Tab.UITabPage()
        Me.DataGridView_KST = New System.Windows.Forms.DataGridView()
        Me.TabPage_GEOID = New Janus.Windows.UI.Tab.UITabPage()
        Me.cmdGeoidtabelle_Suchen = New Janus.Windows.EditControls.UIButton()
        Me.txtGeoidundulationsdatei = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.cmdGeoidtabelle_Übertragen = New Janus.Windows.EditControls.UIButton()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.cmdOK = New Janus.Windows.EditControls.UIButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdHoleDateien = New Janus.Windows.EditControls.UIButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdInstallieren = New Janus.Windows.EditControls.UIButton()
        Me.chkInstallStandardpfad = New Janus.Windows.EditControls.UICheckBox()
        Me.cmdLizenzDateiSuchen = New Janus.Windows.EditControls.UIButton()
        Me.cmdLizenzAktualisieren = New Janus.Windows.EditControls.UIButton()
        Me.cmdSoftlock = New Janus.Windows.EditControls.UIButton()
        Me.picDevice = New System.Windows.Forms.PictureBox()
        Me.cmdCompactFrameworkInstallieren = New Janus.Windows.EditControls.UIButton()
        Me.cmdCompactFramework_Meldungen_Installieren = New Janus.Windows.EditControls.UIButton()
        Me.rbWinMobile = New Janus.Windows.EditControls.UIRadioButton()
        Me.rbWinCE = New Janus.Windows.EditControls.UIRadioButton()
        Me.cmdLöschen = New Janus.Windows.EditControls.UIButton()
        Me.cmdHoch = New Janus.Windows.EditControls.UIButton()
        Me.cmdRunter = New Janus.Windows.EditControls.UIButton()
        Me.cmdImport = New Janus.Windows.EditControls.UIButton()
        Me.cmdExport = New Janus.Windows.EditControls.UIButton()
        Me.cmdHandbuch = New Janus.Windows.EditControls.UIButton()
        Me.cmdUpdate_Download = New Janus.Windows.EditControls.UIButton()
        Me.cmdÄnderungsliste = New Janus.Windows.EditControls.UIButton()
        Me.cmdFernwartung = New Janus.Windows.EditControls.UIButton()
        Me.cmdGerätebildschirm = New Janus.Windows.EditControls.UIButton()
        Me.cmdWindowsMobile_TodayScreen_Verknüpfung = New Janus.Windows.EditControls.UIButton()
        Me.cmdDatenaustauschExport = New Janus.Windows.EditControls.UIButton()
        Me.cmdDatenaustauschImport = New Janus.Windows.EditControls.UIButton()
        Me.cmdFirewallKonfigurierenTABLET = New Janus.Windows.EditControls.UIButton()
        Me.cmdBrimetoSDKInstallierenTABLET = New Janus.Windows.EditControls.UIButton()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TabControl2 = New Janus.Windows.UI.Tab.UITab()
        Me.Tab_Installation = New Janus.Windows.UI.Tab.UITabPage()
        Me.lbWinCE_Beispiel = New System.Windows.Forms.Label()
        Me.lbWinMobile_Beispiel = New System.Windows.Forms.Label()
        Me.lbTrennerInstallation = New System.Windows.Forms.Label()
        Me.lbBetriebssystem = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lvInstallationen = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Tab_Lizenz = New Janus.Windows.UI.Tab.UITabPage()
        Me.pnlTABLET = New System.Windows.Forms.Panel()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.txtLizenzdatei = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Tab_Einrichtung = New Janus.Windows.UI.Tab.UITabPage()
        Me.lbInstallationsverzeichnisTABLET2 = New System.Windows.Forms.Label()
        Me.lbInstallationsverzeichnisTABLET = New System.Windows.Forms.Label()
        Me.lbNeustartHinweis = New System.Windows.Forms.Label()
        Me.cmbGEOINTInstallation_Einrichtung = New Janus.Windows.EditControls.UIComboBox()
        Me.lbInstallationsverzeichnis = New System.Windows.Forms.Label()
        Me.Tab_Datenaustausch = New Janus.Windows.UI.Tab.UITabPage()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.uiPanel0 = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanel0Container = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.RibbonStatusBar1 = New Janus.Windows.Ribbon.RibbonStatusBar()
        Me.lblVersion = New Janus.Windows.Ribbon.LabelCommand()
        Me.LabelCommand2 = New Janus.Windows.Ribbon.LabelCommand()
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage_GEOINT_INI_allgemein.SuspendLayout()
        Me.pnlEingabe_Sonderfälle.SuspendLayout()
        CType(Me.txtPNR_Inkrement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtErdradius, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPNRSuchradius, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_GEOINT_INI_Erfassung.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.txtGPS_Mittelung_ZeitlicherAbstand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPS_Antennenhöhe_Fix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPS_Messung_Messungsverzögerung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPS_Einzelmessung_im_Durchmesser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPS_Nachmessung_Anzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPS_Messung_automatisch_beenden_Epochen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKanal_KonstanterAbstand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKanal_Fehlertoleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKanal_Prismenabstand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPS_Höhenoffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPS_Elevationsmaske, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPS_Kontrolle_DOP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPS_Kontrolle_KQ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Meßstapel_XML.SuspendLayout()
        CType(Me.DataGridView_Meßstapel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_GEOINT_INI_Grafik.SuspendLayout()
        CType(Me.txtGrafik_Umringsfaktor_Berechnungszoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGrafik_Details, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHilfspunkte_StartPNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTextMaximalgröße, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLinieMaximalbreite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTextMinimalgröße, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPunktMaximalgröße, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_AUTOgraf.SuspendLayout()
        CType(Me.txtSY6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView_AUTOgraf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSY32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSY31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSY83, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSY82, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSY81, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_LST_XML.SuspendLayout()
        CType(Me.DataGridView_LST, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_HST_XML.SuspendLayout()
        CType(Me.DataGridView_HST, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_RH_XML.SuspendLayout()
        CType(Me.DataGridView_AH_RH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Exzentren_XML.SuspendLayout()
        CType(Me.DataGridView_Exzentren, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Prismen_XML.SuspendLayout()
        CType(Me.DataGridView_Prismen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Bemerkungen_XML.SuspendLayout()
        CType(Me.DataGridView_Bemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_SY_XML.SuspendLayout()
        CType(Me.DataGridView_SY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_ABM_XML.SuspendLayout()
        CType(Me.DataGridView_ABM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_DES_XML.SuspendLayout()
        CType(Me.DataGridView_DES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_GST_XML.SuspendLayout()
        CType(Me.DataGridView_GST, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_KST_XML.SuspendLayout()
        CType(Me.DataGridView_KST, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_GEOID.SuspendLayout()
        CType(Me.picDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl2.SuspendLayout()
        Me.Tab_Installation.SuspendLayout()
        Me.Tab_Lizenz.SuspendLayout()
        Me.pnlTABLET.SuspendLayout()
        Me.Tab_Einrichtung.SuspendLayout()
        Me.Tab_Datenaustausch.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanel0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanel0.SuspendLayout()
        Me.uiPanel0Container.SuspendLayout()
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbVerbindungsstatus
        '
        Me.lbVerbindungsstatus.AutoEllipsis = True
        Me.lbVerbindungsstatus.BackColor = System.Drawing.Color.Transparent
        Me.lbVerbindungsstatus.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVerbindungsstatus.ForeColor = System.Drawing.Color.Red
        Me.lbVerbindungsstatus.Location = New System.Drawing.Point(834, 94)
        Me.lbVerbindungsstatus.Name = "lbVerbindungsstatus"
        Me.lbVerbindungsstatus.Size = New System.Drawing.Size(142, 13)
        Me.lbVerbindungsstatus.TabIndex = 36
        Me.lbVerbindungsstatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControl1
        '
        Me.TabControl1.ItemSize = New System.Drawing.Size(0, 24)
        Me.TabControl1.Location = New System.Drawing.Point(10, 30)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.TabControl1.Size = New System.Drawing.Size(942, 330)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 38
        Me.TabControl1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.TabPage_GEOINT_INI_allgemein, Me.TabPage_GEOINT_INI_Erfassung, Me.TabPage_Meßstapel_XML, Me.TabPage_GEOINT_INI_Grafik, Me.TabPage_AUTOgraf, Me.TabPage_LST_XML, Me.TabPage_HST_XML, Me.TabPage_RH_XML, Me.TabPage_Exzentren_XML, Me.TabPage_Prismen_XML, Me.TabPage_Bemerkungen_XML, Me.TabPage_SY_XML, Me.TabPage_ABM_XML, Me.TabPage_DES_XML, Me.TabPage_GST_XML, Me.TabPage_KST_XML, Me.TabPage_GEOID})
        Me.TabControl1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VisualStudio2005
        '
        'TabPage_GEOINT_INI_allgemein
        '
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkAuswertung_Standpunkt_ohne_Ziele)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.cmdSicherungsverzeichnis)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.txtSicherungsverzeichnis)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.lbSicherungsverzeichnis)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.cmbSicherungsintervall)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label131)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.cmbSicherungslaufwerk)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.lbSicherungslaufwerk)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label4)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkProjekteSichern)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkGPS_PunkteSortiertExportieren)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.pnlEingabe_Sonderfälle)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label114)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label113)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkDatenaustausch_Kontrollpunkt_Prüfung)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkGrafik_Farbe_anhand_DES)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkInternesGPSnutzen)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkKontrollpunkt_anbieten)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkPNR_OA_Automatik_je_Objektart)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.cmbPNRFelder_GST_anzeigen)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.cmbPunktliste_GST_anzeigen)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkAuswertung_erster_Standpunkt_örtlich)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkPNRFelder_GST_anzeigen)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkAuswahllisten_Auswahl_merken)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkPunktliste_GST_anzeigen)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkAuswertung_Mittelung_Punktcodes)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label56)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.cmbVorwahlBerechnung)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label54)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label53)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.txtPNR_Inkrement)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label49)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label50)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.txtErdradius)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.cmbBeziehung_SY_BEM)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label37)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.cmbBundesland)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label25)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.chkDatenbankenKomprimieren)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.cmbArtDerRestklaffenverteilung)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label19)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label18)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label17)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label15)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.txtPNRSuchradius)
        Me.TabPage_GEOINT_INI_allgemein.Controls.Add(Me.Label2)
        Me.TabPage_GEOINT_INI_allgemein.Location = New System.Drawing.Point(1, 27)
        Me.TabPage_GEOINT_INI_allgemein.Name = "TabPage_GEOINT_INI_allgemein"
        Me.TabPage_GEOINT_INI_allgemein.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_GEOINT_INI_allgemein.Size = New System.Drawing.Size(940, 302)
        Me.TabPage_GEOINT_INI_allgemein.TabStop = True
        Me.TabPage_GEOINT_INI_allgemein.Text = "Allgemein  "
        '
        'chkAuswertung_Standpunkt_ohne_Ziele
        '
        Me.chkAuswertung_Standpunkt_ohne_Ziele.AutoSize = True
        Me.chkAuswertung_Standpunkt_ohne_Ziele.BackColor = System.Drawing.Color.Transparent
        Me.chkAuswertung_Standpunkt_ohne_Ziele.Location = New System.Drawing.Point(642, 76)
        Me.chkAuswertung_Standpunkt_ohne_Ziele.Name = "chkAuswertung_Standpunkt_ohne_Ziele"
        Me.chkAuswertung_Standpunkt_ohne_Ziele.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.chkAuswertung_Standpunkt_ohne_Ziele.Size = New System.Drawing.Size(252, 19)
        Me.chkAuswertung_Standpunkt_ohne_Ziele.TabIndex = 215
        Me.chkAuswertung_Standpunkt_ohne_Ziele.Text = "Standpunkt ohne Ziele als ""örtlich"" erkennen"
        Me.ToolTip1.SetToolTip(Me.chkAuswertung_Standpunkt_ohne_Ziele, "Falls aktiviert, wird bei der Auswertung einer freien Stationierung ohne jegliche" & _
        " Anschlussziele sichergestellt," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dass ein örtliches Lagesystem aktiviert ist." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: ein")
        Me.chkAuswertung_Standpunkt_ohne_Ziele.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'cmdSicherungsverzeichnis
        '
        Me.cmdSicherungsverzeichnis.Enabled = False
        Me.cmdSicherungsverzeichnis.Location = New System.Drawing.Point(891, 146)
        Me.cmdSicherungsverzeichnis.Name = "cmdSicherungsverzeichnis"
        Me.cmdSicherungsverzeichnis.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.cmdSicherungsverzeichnis.Size = New System.Drawing.Size(24, 22)
        Me.cmdSicherungsverzeichnis.TabIndex = 72
        Me.cmdSicherungsverzeichnis.Text = "..."
        Me.ToolTip1.SetToolTip(Me.cmdSicherungsverzeichnis, "Wählen Sie hierüber das Sicherungsverzeichnis.")
        Me.cmdSicherungsverzeichnis.Visible = False
        Me.cmdSicherungsverzeichnis.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'txtSicherungsverzeichnis
        '
        Me.txtSicherungsverzeichnis.AllowDrop = True
        Me.txtSicherungsverzeichnis.BorderStyle = Janus.Windows.GridEX.BorderStyle.Sunken
        Me.txtSicherungsverzeichnis.Enabled = False
        Me.txtSicherungsverzeichnis.Location = New System.Drawing.Point(776, 146)
        Me.txtSicherungsverzeichnis.Name = "txtSicherungsverzeichnis"
        Me.txtSicherungsverzeichnis.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Gray
        Me.txtSicherungsverzeichnis.ReadOnly = True
        Me.txtSicherungsverzeichnis.Size = New System.Drawing.Size(109, 22)
        Me.txtSicherungsverzeichnis.TabIndex = 214
        Me.ToolTip1.SetToolTip(Me.txtSicherungsverzeichnis, "Geben Sie das Verzeichnis an, in welchem die Daten gesichert werden sollen. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Idealerweise sollte dieses Verze" & _
                "ichnis auf einem anderen Datenträger als NorbeTia selbst liegen (z.B." & " Speicherkarte).")
        Me.txtSicherungsverzeichnis.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'lbSicherungsverzeichnis
        '
        Me.lbSicherungsverzeichnis.AutoSize = True
        Me.lbSicherungsverzeichnis.BackColor = System.Drawing.Color.Transparent
        Me.lbSicherungsverzeichnis.Location = New System.Drawing.Point(647, 150)
        Me.lbSicherungsverzeichnis.Name = "lbSicherungsverzeichnis"
        Me.lbSicherungsverzeichnis.Size = New System.Drawing.Size(123, 13)
        Me.lbSicherungsverzeichnis.TabIndex = 213
        Me.lbSicherungsverzeichnis.Text = "Sicherungsverzeichnis:"
        '
        'cmbSicherungsintervall
        '
        Me.cmbSicherungsintervall.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSicherungsintervall.Enabled = False
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = "5 Minuten"
        UIComboBoxItem1.Value = "5 Minuten"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "10 Minuten"
        UIComboBoxItem2.Value = "10 Minuten"
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.IsSeparator = False
        UIComboBoxItem3.Text = "20 Minuten"
        UIComboBoxItem3.Value = "20 Minuten"
        Me.cmbSicherungsintervall.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2, UIComboBoxItem3})
        Me.cmbSicherungsintervall.Location = New System.Drawing.Point(776, 171)
        Me.cmbSicherungsintervall.Name = "cmbSicherungsintervall"
        Me.cmbSicherungsintervall.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.cmbSicherungsintervall.Size = New System.Drawing.Size(139, 22)
        Me.cmbSicherungsintervall.TabIndex = 212
        Me.ToolTip1.SetToolTip(Me.cmbSicherungsintervall, resources.GetString("cmbSicherungsintervall.ToolTip"))
        Me.cmbSicherungsintervall.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.BackColor = System.Drawing.Color.Transparent
        Me.Label131.Location = New System.Drawing.Point(662, 174)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(108, 13)
        Me.Label131.TabIndex = 211
        Me.Label131.Text = "Sicherungsintervall:"
        '
        'cmbSicherungslaufwerk
        '
        Me.cmbSicherungslaufwerk.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbSicherungslaufwerk.Enabled = False
        Me.cmbSicherungslaufwerk.Location = New System.Drawing.Point(776, 147)
        Me.cmbSicherungslaufwerk.Name = "cmbSicherungslaufwerk"
        Me.cmbSicherungslaufwerk.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.cmbSicherungslaufwerk.Size = New System.Drawing.Size(139, 22)
        Me.cmbSicherungslaufwerk.TabIndex = 210
        Me.ToolTip1.SetToolTip(Me.cmbSicherungslaufwerk, resources.GetString("cmbSicherungslaufwerk.ToolTip"))
        Me.cmbSicherungslaufwerk.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'lbSicherungslaufwerk
        '
        Me.lbSicherungslaufwerk.AutoSize = True
        Me.lbSicherungslaufwerk.BackColor = System.Drawing.Color.Transparent
        Me.lbSicherungslaufwerk.Location = New System.Drawing.Point(658, 150)
        Me.lbSicherungslaufwerk.Name = "lbSicherungslaufwerk"
        Me.lbSicherungslaufwerk.Size = New System.Drawing.Size(112, 13)
        Me.lbSicherungslaufwerk.TabIndex = 209
        Me.lbSicherungslaufwerk.Text = "Sicherungslaufwerk:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(635, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 205
        Me.Label4.Text = "Sicherung:"
        '
        'chkProjekteSichern
        '
        Me.chkProjekteSichern.AutoSize = True
        Me.chkProjekteSichern.BackColor = System.Drawing.Color.Transparent
        Me.chkProjekteSichern.Location = New System.Drawing.Point(638, 126)
        Me.chkProjekteSichern.Name = "chkProjekteSichern"
        Me.chkProjekteSichern.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.chkProjekteSichern.Size = New System.Drawing.Size(169, 19)
        Me.chkProjekteSichern.TabIndex = 208
        Me.chkProjekteSichern.Text = "Projekte automatisch sichern"
        Me.ToolTip1.SetToolTip(Me.chkProjekteSichern, resources.GetString("chkProjekteSichern.ToolTip"))
        Me.chkProjekteSichern.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'chkGPS_PunkteSortiertExportieren
        '
        Me.chkGPS_PunkteSortiertExportieren.AutoSize = True
        Me.chkGPS_PunkteSortiertExportieren.BackColor = System.Drawing.Color.Transparent
        Me.chkGPS_PunkteSortiertExportieren.Location = New System.Drawing.Point(313, 193)
        Me.chkGPS_PunkteSortiertExportieren.Name = "chkGPS_PunkteSortiertExportieren"
        Me.chkGPS_PunkteSortiertExportieren.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.chkGPS_PunkteSortiertExportieren.Size = New System.Drawing.Size(291, 19)
        Me.chkGPS_PunkteSortiertExportieren.TabIndex = 143
        Me.chkGPS_PunkteSortiertExportieren.Text = "GEO8: GNSS-Punkte anhand PNR sortiert übergeben"
        Me.ToolTip1.SetToolTip(Me.chkGPS_PunkteSortiertExportieren, "Falls angehakt, werden die Punkte aus der GNSS-Messung nach der Punktnummer sort" & _
        "iert zu GEO8 übertragen " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(statt chronologisch)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: aus")
        Me.chkGPS_PunkteSortiertExportieren.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'pnlEingabe_Sonderfälle
        '
        Me.pnlEingabe_Sonderfälle.BackColor = System.Drawing.Color.Transparent
        Me.pnlEingabe_Sonderfälle.Controls.Add(Me.Label45)
        Me.pnlEingabe_Sonderfälle.Controls.Add(Me.Label83)
        Me.pnlEingabe_Sonderfälle.Controls.Add(Me.cmbBildschirmTastatur)
        Me.pnlEingabe_Sonderfälle.Controls.Add(Me.chkTastenton)
        Me.pnlEingabe_Sonderfälle.Location = New System.Drawing.Point(627, 210)
        Me.pnlEingabe_Sonderfälle.Name = "pnlEingabe_Sonderfälle"
        Me.pnlEingabe_Sonderfälle.Size = New System.Drawing.Size(299, 72)
        Me.pnlEingabe_Sonderfälle.TabIndex = 207
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(6, 4)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(122, 13)
        Me.Label45.TabIndex = 100
        Me.Label45.Text = "Eingabe (Sonderfälle):"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Location = New System.Drawing.Point(10, 29)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(152, 13)
        Me.Label83.TabIndex = 114
        Me.Label83.Text = "Bildschirmtastatur anzeigen:"
        '
        'cmbBildschirmTastatur
        '
        Me.cmbBildschirmTastatur.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.IsSeparator = False
        UIComboBoxItem4.Text = "nie"
        UIComboBoxItem4.Value = "nie"
        UIComboBoxItem5.FormatStyle.Alpha = 0
        UIComboBoxItem5.IsSeparator = False
        UIComboBoxItem5.Text = "für Textfelder"
        UIComboBoxItem5.Value = "für Textfelder"
        UIComboBoxItem6.FormatStyle.Alpha = 0
        UIComboBoxItem6.IsSeparator = False
        UIComboBoxItem6.Text = "für alle Felder"
        UIComboBoxItem6.Value = "für alle Felder"
        Me.cmbBildschirmTastatur.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem4, UIComboBoxItem5, UIComboBoxItem6})
        Me.cmbBildschirmTastatur.Location = New System.Drawing.Point(169, 26)
        Me.cmbBildschirmTastatur.Name = "cmbBildschirmTastatur"
        Me.cmbBildschirmTastatur.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.cmbBildschirmTastatur.Size = New System.Drawing.Size(123, 22)
        Me.cmbBildschirmTastatur.TabIndex = 115
        Me.ToolTip1.SetToolTip(Me.cmbBildschirmTastatur, "Legen Sie hier in Abhängigkeit der am Gerät vorhandenen Tasten fest, für welche E" & _
        "ingabefelder eine Bildschirmtastatur angezeigt werden soll.")
        Me.cmbBildschirmTastatur.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'chkTastenton
        '
        Me.chkTastenton.AutoSize = True
        Me.chkTastenton.BackColor = System.Drawing.Color.Transparent
        Me.chkTastenton.Location = New System.Drawing.Point(9, 51)
        Me.chkTastenton.Name = "chkTastenton"
        Me.chkTastenton.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.chkTastenton.Size = New System.Drawing.Size(240, 19)
        Me.chkTastenton.TabIndex = 204
        Me.chkTastenton.Text = "Tastenton bei Bildschirmtastatur ausgeben"
        Me.ToolTip1.SetToolTip(Me.chkTastenton, "Soll ein Ton beim Betätigen einer Taste auf der Bildschirmtastatur ausgegeben wer" & _
        "den?" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: ein")
        Me.chkTastenton.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.BackColor = System.Drawing.Color.Transparent
        Me.Label114.Location = New System.Drawing.Point(189, 229)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(100, 13)
        Me.Label114.TabIndex = 206
        Me.Label114.Text = "statt LST anzeigen"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.BackColor = System.Drawing.Color.Transparent
        Me.Label113.Location = New System.Drawing.Point(189, 256)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(121, 13)
        Me.Label113.TabIndex = 205
        Me.Label113.Text = "statt Koordinaten anz."
        '
        'chkDatenaustausch_Kontrollpunkt_Prüfung
        '
        Me.chkDatenaustausch_Kontrollpunkt_Prüfung.AutoSize = True
        Me.chkDatenaustausch_Kontrollpunkt_Prüfung.BackColor = System.Drawing.Color.Transparent
        Me.chkDatenaustausch_Kontrollpunkt_Prüfung.Location = New System.Drawing.Point(313, 76)
        Me.chkDatenaustausch_Kontrollpunkt_Prüfung.Name = "chkDatenaustausch_Kontrollpunkt_Prüfung"
        Me.chkDatenaustausch_Kontrollpunkt_Prüfung.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.chkDatenaustausch_Kontrollpunkt_Prüfung.Size = New System.Drawing.Size(319, 19)
        Me.chkDatenaustausch_Kontrollpunkt_Prüfung.TabIndex = 203
        Me.chkDatenaustausch_Kontrollpunkt_Prüfung.Text = "Datenaustausch: Punktcode ""Kontrolle"" bei vorh. Altpunkt"
        Me.ToolTip1.SetToolTip(Me.chkDatenaustausch_Kontrollpunkt_Prüfung, resources.GetString("chkDatenaustausch_Kontrollpunkt_Prüfung.ToolTip"))
        Me.chkDatenaustausch_Kontrollpunkt_Prüfung.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'chkGrafik_Farbe_anhand_DES
        '
        Me.chkGrafik_Farbe_anhand_DES.AutoSize = True
        Me.chkGrafik_Farbe_anhand_DES.BackColor = System.Drawing.Color.Transparent
        Me.chkGrafik_Farbe_anhand_DES.Location = New System.Drawing.Point(313, 122)
        Me.chkGrafik_Farbe_anhand_DES.Name = "chkGrafik_Farbe_anhand_DES"
        Me.chkGrafik_Farbe_anhand_DES.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.chkGrafik_Farbe_anhand_DES.Size = New System.Drawing.Size(231, 19)
        Me.chkGrafik_Farbe_anhand_DES.TabIndex = 202
        Me.chkGrafik_Farbe_anhand_DES.Text = "Punkte anhand DES einfärben (statt GST)"
        Me.ToolTip1.SetToolTip(Me.chkGrafik_Farbe_anhand_DES, "Normalerweise werden die Punkte anhand dem Feld GST eingefärbt. Ist dieser Haken " & _
        "gesetzt, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "wird stattdessen das Feld DES berücksichtigt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: aus")
        Me.chkGrafik_Farbe_anhand_DES.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'chkInternesGPSnutzen
        '
        Me.chkInternesGPSnutzen.AutoSize = True
        Me.chkInternesGPSnutzen.BackColor = System.Drawing.Color.Transparent
        Me.chkInternesGPSnutzen.Location = New System.Drawing.Point(313, 99)
        Me.chkInternesGPSnutzen.Name = "chkInternesGPSnutzen"
        Me.chkInternesGPSnutzen.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.chkInternesGPSnutzen.Size = New System.Drawing.Size(277, 19)
        Me.chkInternesGPSnutzen.TabIndex = 121
        Me.chkInternesGPSnutzen.Text = "ggf. internes GPS-Modul nutzen (z.B. Hauptmenü)"
        Me.ToolTip1.SetToolTip(Me.chkInternesGPSnutzen, resources.GetString("chkInternesGPSnutzen.ToolTip"))
        Me.chkInternesGPSnutzen.VisualStyle = Janus.Windows.UI.VisualStyle.VisualStudio2005
        '
        'chkKontrollpunkt_anbieten
        '
        Me.chkKontrollpunkt_anbieten.AutoSize = True
        Me.chkKontrollpunkt_anbieten.BackColor = System.Drawing.Color.Transparent
        Me.chkKontrollpunkt_anbieten.Location = New System.Drawing.Point(313, 53)
        Me.chkKontrollpunkt_anbieten.Name = "chkKontrollpunkt_anbieten"
        Me.chkKontrollpunkt_anbieten.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.chkKontrollpunkt_anbieten.Size = New System.Drawing.Size(229, 19)
        Me.chkKontrollpunkt_anbieten.TabIndex = 120
        Me.chkKontrollpunkt_anbieten.Text = "Punktcodes für Kontrollpunkte anbieten"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()

    End Sub

End Class
