Partial Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPolarpunktberechnung))
        Me.cmdMessung_W = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdMessung_R = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdMessung_I = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdMessung_E = New MideVo_Controls.ImageButton_MideVo()
        Me.tmr_Messung = New System.Windows.Forms.Timer()
        Me.cmdLöschen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdHinzu = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdRechtsNeu = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdLinksNeu = New MideVo_Controls.ImageButton_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.cmdSG_OK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdSG_Abbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.ImageList_Pfeile = New System.Windows.Forms.ImageList()
        Me.pnlAchsabsteckung_Messwerte = New System.Windows.Forms.Panel()
        Me.cmdAchsabsteckung_T = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAchsabsteckung_I = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAchsabsteckung_O = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAchsabsteckung_Meßwerte_OK = New MideVo_Controls.ImageButton_MideVo()
        Me.DetailView2 = New DetailView_MideVo()
        Me.Header_pnl_SG = New Renvaren.Controls.DetailView.Item()
        Me.Header_pnl_SG_PNR = New Renvaren.Controls.DetailView.Item()
        Me.Item26 = New Renvaren.Controls.DetailView.Item()
        Me.Header_pnl_SG_Y_Pic = New ItemPicture_MideVo()
        Me.Header_pnl_SG_Y = New Renvaren.Controls.DetailView.Item()
        Me.Header_pnl_SG_X_Pic_Dummy = New ItemPicture_MideVo()
        Me.Header_pnl_SG_X = New Renvaren.Controls.DetailView.Item()
        Me.Header_pnl_SG_Z_Pic_Dummy = New ItemPicture_MideVo()
        Me.Header_pnl_SG_Z = New Renvaren.Controls.DetailView.Item()
        Me.Item27 = New Renvaren.Controls.DetailView.Item()
        Me.Header_pnl_SG_dY_Pic = New ItemPicture_MideVo()
        Me.Header_pnl_SG_dY = New Renvaren.Controls.DetailView.Item()
        Me.Header_pnl_SG_dX_Pic = New ItemPicture_MideVo()
        Me.Header_pnl_SG_dX = New Renvaren.Controls.DetailView.Item()
        Me.Header_pnl_SG_dZ_Pic = New ItemPicture_MideVo()
        Me.Header_pnl_SG_dZ = New Renvaren.Controls.DetailView.Item()
        Me.Item41 = New Renvaren.Controls.DetailView.Item()
        Me.Item42 = New Renvaren.Controls.DetailView.Item()
        Me.txtAchsabsteckung_LEH = New ItemNumeric_MideVo()
        Me.Item45 = New Renvaren.Controls.DetailView.Item()
        Me.txtAchsabsteckung_SE = New ItemNumeric_MideVo()
        Me.Item25 = New Renvaren.Controls.DetailView.Item()
        Me.ItemÜbernehmenFrage = New Renvaren.Controls.DetailView.Item()
        Me.Header_pnl_SG_MessungLäuft = New Renvaren.Controls.DetailView.Item()
        Me.Header_pnl_SG_Verbesserung = New Renvaren.Controls.DetailView.Item()
        Me.Header_pnl_SG_VerbesserungPic = New ItemPicture_MideVo()
        Me.Header_pnl_SG_Verbesserung2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbsteckung_I = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbsteckung_R = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbsteckung_Übernehmen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbsteckung_Abbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.ImageList_Messbutton_Spezialfunktionen = New System.Windows.Forms.ImageList()
        Me.cmdAbsteckung_T = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAchse_Hinzu = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAchse_Löschen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAchse_Maße = New MideVo_Controls.ImageButton_MideVo()
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.HeaderTitel2 = New Renvaren.Controls.DetailView.Item()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.Item23 = New Renvaren.Controls.DetailView.Item()
        Me.chkFortgesetzteMessung = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.chkFreieStationierung = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item32 = New Renvaren.Controls.DetailView.Item()
        Me.cmdPNR_1 = New ItemLink_MideVo()
        Me.txtPNR_1 = New ItemTextBox_MideVo()
        Me.Item1_XY = New Renvaren.Controls.DetailView.Item()
        Me.Header1Pkt_Y = New Renvaren.Controls.DetailView.Item()
        Me.Header1Pkt_X = New Renvaren.Controls.DetailView.Item()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.txtBeobachter = New ItemTextBox_MideVo()
        Me.Item33 = New Renvaren.Controls.DetailView.Item()
        Me.txtBemerkungStandpunkt = New ItemTextBox_MideVo()
        Me.Item10 = New Renvaren.Controls.DetailView.Item()
        Me.cmbTopografieModus = New ItemCombobox_MideVo()
        Me.Item48 = New Renvaren.Controls.DetailView.Item()
        Me.chkMitHöhenberechnung = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.txtInstrumentenhöhe = New ItemNumeric_MideVo()
        Me.Item40 = New Renvaren.Controls.DetailView.Item()
        Me.txtStandpunkthöhe = New ItemNumeric_MideVo()
        Me.Item49 = New Renvaren.Controls.DetailView.Item()
        Me.Item36 = New Renvaren.Controls.DetailView.Item()
        Me.cmdSeiteWechseln = New ItemLink_MideVo()
        Me.Item38 = New Renvaren.Controls.DetailView.Item()
        Me.cmdNeuAuswerten = New ItemLink_MideVo()
        Me.ItemPageBreak1 = New ItemPageBreak_MideVo()
        Me.HeaderNeupunkte = New Renvaren.Controls.DetailView.Item()
        Me.cmdNeupunktePosition = New ItemLink_MideVo()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.cmbPunktcode = New ItemCombobox_MideVo()
        Me.txtReflektorhöhe = New ItemNumeric_MideVo()
        Me.Item50 = New Renvaren.Controls.DetailView.Item()
        Me.cmdPNR_N = New ItemLink_MideVo()
        Me.txtPNR_N = New ItemTextBox_MideVo()
        Me.HeaderMessung = New Renvaren.Controls.DetailView.Item()
        Me.Item44 = New Renvaren.Controls.DetailView.Item()
        Me.Item51 = New Renvaren.Controls.DetailView.Item()
        Me.txtS = New ItemNumeric_MideVo()
        Me.Item52 = New Renvaren.Controls.DetailView.Item()
        Me.txtR = New ItemNumeric_MideVo()
        Me.Item53 = New Renvaren.Controls.DetailView.Item()
        Me.txtZ = New ItemNumeric_MideVo()
        Me.Item43 = New Renvaren.Controls.DetailView.Item()
        Me.txtBemerkungZielpunkt = New ItemTextBox_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.txtSY = New ItemTextBox_MideVo()
        Me.txtABM = New ItemNumeric_MideVo()
        Me.txtSE = New ItemNumeric_MideVo()
        Me.Item46 = New Renvaren.Controls.DetailView.Item()
        Me.txtGST = New ItemNumeric_MideVo()
        Me.txtDES = New ItemNumeric_MideVo()
        Me.txtLEH = New ItemNumeric_MideVo()
        Me.Item47 = New Renvaren.Controls.DetailView.Item()
        Me.txtKST = New ItemNumeric_MideVo()
        Me.cmbOA = New ItemCombobox_MideVo()
        Me.ItemAGLinienartOben = New Renvaren.Controls.DetailView.Item()
        Me.ItmAGLinienart = New ItemTextBox_MideVo()
        Me.ItemAGLinienartUnten = New Renvaren.Controls.DetailView.Item()
        Me.Item11 = New Renvaren.Controls.DetailView.Item()
        Me.txtSE_Hochformat = New ItemNumeric_MideVo()
        Me.txtLEH_Hochformat = New ItemNumeric_MideVo()
        Me.ItemPageBreak2 = New ItemPageBreak_MideVo()
        Me.HeaderAbsteckung = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAbsteckungPosition = New Renvaren.Controls.DetailView.Item()
        Me.Item19 = New Renvaren.Controls.DetailView.Item()
        Me.cmdPNR_Absteckung = New ItemLink_MideVo()
        Me.txtPNR_Absteckung = New ItemTextBox_MideVo()
        Me.ItemAbst_XY = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAbstPkt_Y = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAbstPkt_X = New Renvaren.Controls.DetailView.Item()
        Me.Item18 = New Renvaren.Controls.DetailView.Item()
        Me.Item16 = New Renvaren.Controls.DetailView.Item()
        Me.Item17 = New Renvaren.Controls.DetailView.Item()
        Me.Item20 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAbsteckungStrecke = New Renvaren.Controls.DetailView.Item()
        Me.cmdAbsteckung_Anfahren = New ItemLink_MideVo()
        Me.HeaderAbsteckungRichtung = New Renvaren.Controls.DetailView.Item()
        Me.Item30 = New Renvaren.Controls.DetailView.Item()
        Me.Item29 = New Renvaren.Controls.DetailView.Item()
        Me.Item31 = New Renvaren.Controls.DetailView.Item()
        Me.Item15 = New Renvaren.Controls.DetailView.Item()
        Me.txtAbsteckung_RH = New ItemNumeric_MideVo()
        Me.HeaderMessungAbsteckmodus = New Renvaren.Controls.DetailView.Item()
        Me.Item35 = New Renvaren.Controls.DetailView.Item()
        Me.Item28 = New Renvaren.Controls.DetailView.Item()
        Me.txtAbsteckung_LEH = New ItemNumeric_MideVo()
        Me.ItemPicture_Dummy2 = New ItemPicture_MideVo()
        Me.txtAbsteckung_SE = New ItemNumeric_MideVo()
        Me.Item37 = New Renvaren.Controls.DetailView.Item()
        Me.Item39 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAbsteckungDQPic = New ItemPicture_MideVo()
        Me.HeaderAbsteckungDQ = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAbsteckungDLPic = New ItemPicture_MideVo()
        Me.HeaderAbsteckungDL = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAbsteckungDZPic = New ItemPicture_MideVo()
        Me.HeaderAbsteckungDZ = New Renvaren.Controls.DetailView.Item()
        Me.Item21 = New Renvaren.Controls.DetailView.Item()
        Me.Item22 = New Renvaren.Controls.DetailView.Item()
        Me.Item34 = New Renvaren.Controls.DetailView.Item()
        Me.ItemPicture_Dummy = New ItemPicture_MideVo()
        Me.txtAbsteckung_SY = New ItemTextBox_MideVo()
        Me.txtAbsteckung_Bemerkung = New ItemTextBox_MideVo()
        Me.ItemPageBreak4 = New ItemPageBreak_MideVo()
        Me.HeaderAchsabsteckung = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAchsabsteckung2 = New Renvaren.Controls.DetailView.Item()
        Me.Item9 = New Renvaren.Controls.DetailView.Item()
        Me.cmbAchse = New ItemCombobox_MideVo()
        Me.Item55 = New Renvaren.Controls.DetailView.Item()
        Me.Item56 = New Renvaren.Controls.DetailView.Item()
        Me.Item57 = New Renvaren.Controls.DetailView.Item()
        Me.cmdSG_Punkt_A = New ItemLink_MideVo()
        Me.txtSG_Punkt_A = New ItemTextBox_MideVo()
        Me.ItemSGA_XY = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAPkt_Y = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAPkt_X = New Renvaren.Controls.DetailView.Item()
        Me.Item12 = New Renvaren.Controls.DetailView.Item()
        Me.cmdSG_Punkt_E = New ItemLink_MideVo()
        Me.txtSG_Punkt_E = New ItemTextBox_MideVo()
        Me.ItemSGE_XY = New Renvaren.Controls.DetailView.Item()
        Me.HeaderEPkt_Y = New Renvaren.Controls.DetailView.Item()
        Me.HeaderEPkt_X = New Renvaren.Controls.DetailView.Item()
        Me.Item13 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderSG_Länge = New Renvaren.Controls.DetailView.Item()
        Me.HeaderSG_Winkel = New Renvaren.Controls.DetailView.Item()
        Me.Item14 = New Renvaren.Controls.DetailView.Item()
        Me.txtSG_Sollwert_Y = New ItemNumeric_MideVo()
        Me.txtSG_Sollwert_X = New ItemNumeric_MideVo()
        Me.Item54 = New Renvaren.Controls.DetailView.Item()
        Me.txtSG_Sollwert_Z = New ItemNumeric_MideVo()
        Me.Item24 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderSG_Strecke = New Renvaren.Controls.DetailView.Item()
        Me.HeaderSG_Richtung = New Renvaren.Controls.DetailView.Item()
        Me.ItemPageBreak3 = New ItemPageBreak_MideVo()
        Me.txtMittelung_PNR = New ItemTextBox_MideVo()
        Me.txtMittelung_DY = New ItemTextBox_MideVo()
        Me.txtMittelung_DX = New ItemTextBox_MideVo()
        Me.txtMittelung_DZ = New ItemTextBox_MideVo()
        Me.cmbMittel_Auswahl = New ItemCombobox_MideVo()
        Me.cmdAGBogenfunktion = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAGLinienfunktion = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAGLinienarten = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAGDialog = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdFoto = New MideVo_Controls.ImageButton_MideVo()
        Me.pnlGeradeWinkelMessung = New System.Windows.Forms.Panel()
        Me.TouchRadioButton_P = New Renvaren.Controls.CommonControls.TouchRadioButton()
        Me.TouchRadioButton_HP2 = New Renvaren.Controls.CommonControls.TouchRadioButton()
        Me.TouchRadioButton_HP1 = New Renvaren.Controls.CommonControls.TouchRadioButton()
        Me.cmdGW_Messung_I = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdGW_Messung_W = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdGW_Messung_O = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdGW_Abbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdGW_OK = New MideVo_Controls.ImageButton_MideVo()
        Me.DetailView3 = New DetailView_MideVo()
        Me.HeaderGW = New Renvaren.Controls.DetailView.Item()
        Me.Item59 = New Renvaren.Controls.DetailView.Item()
        Me.Header_HP1_Messwerte = New Renvaren.Controls.DetailView.Item()
        Me.Item61 = New Renvaren.Controls.DetailView.Item()
        Me.Header_HP2_Messwerte = New Renvaren.Controls.DetailView.Item()
        Me.Item62 = New Renvaren.Controls.DetailView.Item()
        Me.Header_P_Messwerte = New Renvaren.Controls.DetailView.Item()
        Me.Item63 = New Renvaren.Controls.DetailView.Item()
        Me.Header_GW_Messen = New Renvaren.Controls.DetailView.Item()
        Me.Item64 = New Renvaren.Controls.DetailView.Item()
        Me.Header_P_gerechnet = New Renvaren.Controls.DetailView.Item()
        Me.Item65 = New Renvaren.Controls.DetailView.Item()
        Me.Header_P_Abstand = New Renvaren.Controls.DetailView.Item()
        Me.Header_GW_Länge = New Renvaren.Controls.DetailView.Item()
        Me.ItemPicture_MideVo1 = New ItemPicture_MideVo()
        Me.ItemPageBreak_GWS_P_Messen = New ItemPageBreak_MideVo()
        Me.HeaderGW2 = New Renvaren.Controls.DetailView.Item()
        Me.Item66 = New Renvaren.Controls.DetailView.Item()
        Me.Header_HP1_Messwerte2 = New Renvaren.Controls.DetailView.Item()
        Me.Item67 = New Renvaren.Controls.DetailView.Item()
        Me.Header_HP2_Messwerte2 = New Renvaren.Controls.DetailView.Item()
        Me.Item69 = New Renvaren.Controls.DetailView.Item()
        Me.cmbAbstand_P_HP1HP2 = New ItemCombobox_MideVo()
        Me.txtAbstand_P_HP1HP2 = New ItemNumeric_MideVo()
        Me.Item70 = New Renvaren.Controls.DetailView.Item()
        Me.Header_GW_Messen2 = New Renvaren.Controls.DetailView.Item()
        Me.Item71 = New Renvaren.Controls.DetailView.Item()
        Me.Header_P_gerechnet2 = New Renvaren.Controls.DetailView.Item()
        Me.Item72 = New Renvaren.Controls.DetailView.Item()
        Me.Header_P_Abstand2 = New Renvaren.Controls.DetailView.Item()
        Me.ItemPicture_MideVo2 = New ItemPicture_MideVo()
        Me.ItemPageBreak_GWS_P_Abstand = New ItemPageBreak_MideVo()
        Me.cmdMessung_GW = New MideVo_Controls.ImageButton_MideVo()
        Me.Item58 = New Renvaren.Controls.DetailView.Item()
        Me.Item60 = New Renvaren.Controls.DetailView.Item()
        CType(Me.cmdMessung_W, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMessung_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMessung_I, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMessung_E, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLöschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHinzu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdRechtsNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLinksNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdSG_OK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdSG_Abbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAchsabsteckung_Messwerte.SuspendLayout()
        CType(Me.cmdAchsabsteckung_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAchsabsteckung_I, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAchsabsteckung_Meßwerte_Abbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAchsabsteckung_O, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAchsabsteckung_Meßwerte_OK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAchsabsteckung_Meßwerte_neu_Messen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbsteckung_I, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbsteckung_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbsteckung_Übernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbsteckung_Abbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbsteckung_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAchse_Hinzu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAchse_Löschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAchse_Maße, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAGBogenfunktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAGLinienfunktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAGLinienarten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAGDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGeradeWinkelMessung.SuspendLayout()
        CType(Me.cmdGW_Messung_I, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdGW_Messung_W, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdGW_Messung_O, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdGW_Abbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdGW_OK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMessung_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdMessung_W
        '
        Me.cmdMessung_W.BackColor = System.Drawing.Color.Silver
        Me.cmdMessung_W.BorderColor = System.Drawing.Color.Black
        Me.cmdMessung_W.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdMessung_W.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMessung_W.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMessung_W.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_W.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_W.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_W.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMessung_W.ImageDefault = CType(resources.GetObject("cmdMessung_W.ImageDefault"), System.Drawing.Image)
        Me.cmdMessung_W.ImageVgaDefault = CType(resources.GetObject("cmdMessung_W.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMessung_W.Location = New System.Drawing.Point(8, 63)
        Me.cmdMessung_W.Name = "cmdMessung_W"
        Me.cmdMessung_W.Rechtsklick_möglich = False
        Me.cmdMessung_W.Size = New System.Drawing.Size(36, 36)
        Me.cmdMessung_W.TabIndex = 59
        Me.cmdMessung_W.TabStop = False
        Me.cmdMessung_W.Visible = False
        Me.cmdMessung_W.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdMessung_R
        '
        Me.cmdMessung_R.BackColor = System.Drawing.Color.Silver
        Me.cmdMessung_R.BorderColor = System.Drawing.Color.Black
        Me.cmdMessung_R.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdMessung_R.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMessung_R.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMessung_R.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_R.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_R.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_R.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMessung_R.ImageDefault = CType(resources.GetObject("cmdMessung_R.ImageDefault"), System.Drawing.Image)
        Me.cmdMessung_R.ImageVgaDefault = CType(resources.GetObject("cmdMessung_R.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMessung_R.Location = New System.Drawing.Point(58, 63)
        Me.cmdMessung_R.Name = "cmdMessung_R"
        Me.cmdMessung_R.Rechtsklick_möglich = False
        Me.cmdMessung_R.Size = New System.Drawing.Size(36, 36)
        Me.cmdMessung_R.TabIndex = 62
        Me.cmdMessung_R.TabStop = False
        Me.cmdMessung_R.Visible = False
        Me.cmdMessung_R.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdMessung_I
        '
        Me.cmdMessung_I.BackColor = System.Drawing.Color.Silver
        Me.cmdMessung_I.BorderColor = System.Drawing.Color.Black
        Me.cmdMessung_I.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdMessung_I.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMessung_I.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMessung_I.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_I.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_I.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_I.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMessung_I.ImageDefault = CType(resources.GetObject("cmdMessung_I.ImageDefault"), System.Drawing.Image)
        Me.cmdMessung_I.ImageVgaDefault = CType(resources.GetObject("cmdMessung_I.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMessung_I.Location = New System.Drawing.Point(108, 63)
        Me.cmdMessung_I.Name = "cmdMessung_I"
        Me.cmdMessung_I.Rechtsklick_möglich = False
        Me.cmdMessung_I.Size = New System.Drawing.Size(36, 36)
        Me.cmdMessung_I.TabIndex = 63
        Me.cmdMessung_I.TabStop = False
        Me.cmdMessung_I.Visible = False
        Me.cmdMessung_I.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdMessung_E
        '
        Me.cmdMessung_E.BackColor = System.Drawing.Color.Silver
        Me.cmdMessung_E.BorderColor = System.Drawing.Color.Black
        Me.cmdMessung_E.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdMessung_E.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMessung_E.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMessung_E.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_E.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_E.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdMessung_E.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMessung_E.ImageDefault = CType(resources.GetObject("cmdMessung_E.ImageDefault"), System.Drawing.Image)
        Me.cmdMessung_E.ImageVgaDefault = CType(resources.GetObject("cmdMessung_E.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMessung_E.Location = New System.Drawing.Point(158, 63)
        Me.cmdMessung_E.Name = "cmdMessung_E"
        Me.cmdMessung_E.Rechtsklick_möglich = False
        Me.cmdMessung_E.Size = New System.Drawing.Size(36, 36)
        Me.cmdMessung_E.TabIndex = 64
        Me.cmdMessung_E.TabStop = False
        Me.cmdMessung_E.Visible = False
        Me.cmdMessung_E.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'tmr_Messung
        '
        Me.tmr_Messung.Interval = 200
        '
        'cmdLöschen
        '
        Me.cmdLöschen.BackColor = System.Drawing.Color.Silver
        Me.cmdLöschen.BorderColor = System.Drawing.Color.Black
        Me.cmdLöschen.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdLöschen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLöschen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLöschen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdLöschen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdLöschen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdLöschen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
        Me.cmdLöschen.ImageDefault = CType(resources.GetObject("cmdLöschen.ImageDefault"), System.Drawing.Image)
        Me.cmdLöschen.ImageVgaDefault = CType(resources.GetObject("cmdLöschen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLöschen.Location = New System.Drawing.Point(235, 184)
        Me.cmdLöschen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLöschen.Name = "cmdLöschen"
        Me.cmdLöschen.Rechtsklick_möglich = False
        Me.cmdLöschen.Size = New System.Drawing.Size(36, 24)
        Me.cmdLöschen.StretchImage = True
        Me.cmdLöschen.TabIndex = 68
        Me.cmdLöschen.Visible = False
        Me.cmdLöschen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdHinzu
        '
        Me.cmdHinzu.BackColor = System.Drawing.Color.Silver
        Me.cmdHinzu.BorderColor = System.Drawing.Color.Black
        Me.cmdHinzu.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdHinzu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdHinzu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdHinzu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdHinzu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdHinzu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdHinzu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdHinzu.ImageDefault = CType(resources.GetObject("cmdHinzu.ImageDefault"), System.Drawing.Image)
        Me.cmdHinzu.ImageVgaDefault = CType(resources.GetObject("cmdHinzu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdHinzu.Location = New System.Drawing.Point(169, 184)
        Me.cmdHinzu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdHinzu.Name = "cmdHinzu"
        Me.cmdHinzu.Rechtsklick_möglich = False
        Me.cmdHinzu.Size = New System.Drawing.Size(36, 24)
        Me.cmdHinzu.StretchImage = True
        Me.cmdHinzu.TabIndex = 67
        Me.cmdHinzu.Visible = False
        Me.cmdHinzu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdRechtsNeu
        '
        Me.cmdRechtsNeu.BackColor = System.Drawing.Color.Silver
        Me.cmdRechtsNeu.BorderColor = System.Drawing.Color.Black
        Me.cmdRechtsNeu.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdRechtsNeu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdRechtsNeu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdRechtsNeu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdRechtsNeu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdRechtsNeu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdRechtsNeu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Weiter
        Me.cmdRechtsNeu.ImageDefault = CType(resources.GetObject("cmdRechtsNeu.ImageDefault"), System.Drawing.Image)
        Me.cmdRechtsNeu.ImageVgaDefault = CType(resources.GetObject("cmdRechtsNeu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdRechtsNeu.Location = New System.Drawing.Point(103, 184)
        Me.cmdRechtsNeu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdRechtsNeu.Name = "cmdRechtsNeu"
        Me.cmdRechtsNeu.Rechtsklick_möglich = False
        Me.cmdRechtsNeu.Size = New System.Drawing.Size(36, 24)
        Me.cmdRechtsNeu.StretchImage = True
        Me.cmdRechtsNeu.TabIndex = 66
        Me.cmdRechtsNeu.Visible = False
        Me.cmdRechtsNeu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdLinksNeu
        '
        Me.cmdLinksNeu.BackColor = System.Drawing.Color.Silver
        Me.cmdLinksNeu.BorderColor = System.Drawing.Color.Black
        Me.cmdLinksNeu.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdLinksNeu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLinksNeu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLinksNeu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdLinksNeu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdLinksNeu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdLinksNeu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Zurück
        Me.cmdLinksNeu.ImageDefault = CType(resources.GetObject("cmdLinksNeu.ImageDefault"), System.Drawing.Image)
        Me.cmdLinksNeu.ImageVgaDefault = CType(resources.GetObject("cmdLinksNeu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLinksNeu.Location = New System.Drawing.Point(37, 184)
        Me.cmdLinksNeu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLinksNeu.Name = "cmdLinksNeu"
        Me.cmdLinksNeu.Rechtsklick_möglich = False
        Me.cmdLinksNeu.Size = New System.Drawing.Size(36, 24)
        Me.cmdLinksNeu.StretchImage = True
        Me.cmdLinksNeu.TabIndex = 65
        Me.cmdLinksNeu.Visible = False
        Me.cmdLinksNeu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 0
        Me.Item2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item2.Label = "Mittelungsabfrage"
        Me.Item2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Item2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Item2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Item2.Name = "Item2"
        Me.Item2.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 8
        Me.Item3.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item3.Name = "Item3"
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 8
        Me.Item1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item1.Name = "Item1"
        '
        'cmdSG_OK
        '
        Me.cmdSG_OK.BackColor = System.Drawing.Color.Silver
        Me.cmdSG_OK.BorderColor = System.Drawing.Color.Black
        Me.cmdSG_OK.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdSG_OK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSG_OK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSG_OK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdSG_OK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdSG_OK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdSG_OK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdSG_OK.ImageAlignment = CType(3, Renvaren.Controls.OutlookControls.Alignment)
        Me.cmdSG_OK.ImageDefault = CType(resources.GetObject("cmdSG_OK.ImageDefault"), System.Drawing.Image)
        Me.cmdSG_OK.ImageVgaDefault = CType(resources.GetObject("cmdSG_OK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdSG_OK.Location = New System.Drawing.Point(111, 184)
        Me.cmdSG_OK.Name = "cmdSG_OK"
        Me.cmdSG_OK.Rechtsklick_möglich = False
        Me.cmdSG_OK.Size = New System.Drawing.Size(100, 24)
        Me.cmdSG_OK.TabIndex = 70
        Me.cmdSG_OK.Text = "Aktivieren"
        Me.cmdSG_OK.Visible = False
        Me.cmdSG_OK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdSG_Abbrechen
        '
        Me.cmdSG_Abbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdSG_Abbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdSG_Abbrechen.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdSG_Abbrechen.Enabled = False
        Me.cmdSG_Abbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSG_Abbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSG_Abbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdSG_Abbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdSG_Abbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdSG_Abbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdSG_Abbrechen.ImageAlignment = CType(3, Renvaren.Controls.OutlookControls.Alignment)
        Me.cmdSG_Abbrechen.ImageDefault = CType(resources.GetObject("cmdSG_Abbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdSG_Abbrechen.ImageVgaDefault = CType(resources.GetObject("cmdSG_Abbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdSG_Abbrechen.Location = New System.Drawing.Point(217, 184)
        Me.cmdSG_Abbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdSG_Abbrechen.Name = "cmdSG_Abbrechen"
        Me.cmdSG_Abbrechen.Rechtsklick_möglich = False
        Me.cmdSG_Abbrechen.Size = New System.Drawing.Size(100, 24)
        Me.cmdSG_Abbrechen.TabIndex = 71
        Me.cmdSG_Abbrechen.Text = "Deaktivieren"
        Me.cmdSG_Abbrechen.TextAlignment = CType(5, Renvaren.Controls.OutlookControls.Alignment)
        Me.cmdSG_Abbrechen.Visible = False
        Me.cmdSG_Abbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'ImageList_Pfeile
        '
        Me.ImageList_Pfeile.Images.Clear()
        Me.ImageList_Pfeile.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList_Pfeile.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList_Pfeile.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList_Pfeile.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        '
        'pnlAchsabsteckung_Messwerte
        '
        Me.pnlAchsabsteckung_Messwerte.Controls.Add(Me.cmdAchsabsteckung_T)
        Me.pnlAchsabsteckung_Messwerte.Controls.Add(Me.cmdAchsabsteckung_I)
        Me.pnlAchsabsteckung_Messwerte.Controls.Add(Me.cmdAchsabsteckung_Meßwerte_Abbrechen)
        Me.pnlAchsabsteckung_Messwerte.Controls.Add(Me.cmdAchsabsteckung_O)
        Me.pnlAchsabsteckung_Messwerte.Controls.Add(Me.cmdAchsabsteckung_Meßwerte_OK)
        Me.pnlAchsabsteckung_Messwerte.Controls.Add(Me.DetailView2)
        Me.pnlAchsabsteckung_Messwerte.Controls.Add(Me.cmdAchsabsteckung_Meßwerte_neu_Messen)
        Me.pnlAchsabsteckung_Messwerte.Location = New System.Drawing.Point(10, 14)
        Me.pnlAchsabsteckung_Messwerte.Name = "pnlAchsabsteckung_Messwerte"
        Me.pnlAchsabsteckung_Messwerte.Size = New System.Drawing.Size(300, 20)
        Me.pnlAchsabsteckung_Messwerte.Visible = False
        '
        'cmdAchsabsteckung_T
        '
        Me.cmdAchsabsteckung_T.BackColor = System.Drawing.Color.Silver
        Me.cmdAchsabsteckung_T.BorderColor = System.Drawing.Color.Black
        Me.cmdAchsabsteckung_T.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdAchsabsteckung_T.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAchsabsteckung_T.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAchsabsteckung_T.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_T.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_T.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_T.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAchsabsteckung_T.ImageDefault = CType(resources.GetObject("cmdAchsabsteckung_T.ImageDefault"), System.Drawing.Image)
        Me.cmdAchsabsteckung_T.ImageVgaDefault = CType(resources.GetObject("cmdAchsabsteckung_T.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAchsabsteckung_T.Location = New System.Drawing.Point(73, 152)
        Me.cmdAchsabsteckung_T.MaxStretchImageSize = New System.Drawing.Size(26, 26)
        Me.cmdAchsabsteckung_T.Name = "cmdAchsabsteckung_T"
        Me.cmdAchsabsteckung_T.Rechtsklick_möglich = False
        Me.cmdAchsabsteckung_T.Size = New System.Drawing.Size(29, 29)
        Me.cmdAchsabsteckung_T.StretchImage = True
        Me.cmdAchsabsteckung_T.TabIndex = 89
        Me.cmdAchsabsteckung_T.TabStop = False
        Me.cmdAchsabsteckung_T.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAchsabsteckung_I
        '
        Me.cmdAchsabsteckung_I.BackColor = System.Drawing.Color.Silver
        Me.cmdAchsabsteckung_I.BorderColor = System.Drawing.Color.Black
        Me.cmdAchsabsteckung_I.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdAchsabsteckung_I.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAchsabsteckung_I.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAchsabsteckung_I.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_I.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_I.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_I.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAchsabsteckung_I.ImageDefault = CType(resources.GetObject("cmdAchsabsteckung_I.ImageDefault"), System.Drawing.Image)
        Me.cmdAchsabsteckung_I.ImageVgaDefault = CType(resources.GetObject("cmdAchsabsteckung_I.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAchsabsteckung_I.Location = New System.Drawing.Point(38, 152)
        Me.cmdAchsabsteckung_I.MaxStretchImageSize = New System.Drawing.Size(26, 26)
        Me.cmdAchsabsteckung_I.Name = "cmdAchsabsteckung_I"
        Me.cmdAchsabsteckung_I.Rechtsklick_möglich = False
        Me.cmdAchsabsteckung_I.Size = New System.Drawing.Size(29, 29)
        Me.cmdAchsabsteckung_I.StretchImage = True
        Me.cmdAchsabsteckung_I.TabIndex = 88
        Me.cmdAchsabsteckung_I.TabStop = False
        Me.cmdAchsabsteckung_I.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAchsabsteckung_Meßwerte_Abbrechen
        '
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.ImageAlignment = CType(3, Renvaren.Controls.OutlookControls.Alignment)
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.ImageDefault = CType(resources.GetObject("cmdAchsabsteckung_Meßwerte_Abbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAchsabsteckung_Meßwerte_Abbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.Location = New System.Drawing.Point(208, 152)
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.Name = "cmdAchsabsteckung_Meßwerte_Abbrechen"
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.Rechtsklick_möglich = False
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.TabIndex = 61
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.Text = "Abbrechen"
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.TextAlignment = CType(5, Renvaren.Controls.OutlookControls.Alignment)
        Me.cmdAchsabsteckung_Meßwerte_Abbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAchsabsteckung_O
        '
        Me.cmdAchsabsteckung_O.BackColor = System.Drawing.Color.Silver
        Me.cmdAchsabsteckung_O.BorderColor = System.Drawing.Color.Black
        Me.cmdAchsabsteckung_O.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdAchsabsteckung_O.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAchsabsteckung_O.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAchsabsteckung_O.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_O.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_O.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_O.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAchsabsteckung_O.ImageDefault = CType(resources.GetObject("cmdAchsabsteckung_O.ImageDefault"), System.Drawing.Image)
        Me.cmdAchsabsteckung_O.ImageVgaDefault = CType(resources.GetObject("cmdAchsabsteckung_O.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAchsabsteckung_O.Location = New System.Drawing.Point(3, 152)
        Me.cmdAchsabsteckung_O.MaxStretchImageSize = New System.Drawing.Size(26, 26)
        Me.cmdAchsabsteckung_O.Name = "cmdAchsabsteckung_O"
        Me.cmdAchsabsteckung_O.Rechtsklick_möglich = False
        Me.cmdAchsabsteckung_O.Size = New System.Drawing.Size(29, 29)
        Me.cmdAchsabsteckung_O.StretchImage = True
        Me.cmdAchsabsteckung_O.TabIndex = 87
        Me.cmdAchsabsteckung_O.TabStop = False
        Me.cmdAchsabsteckung_O.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAchsabsteckung_Meßwerte_OK
        '
        Me.cmdAchsabsteckung_Meßwerte_OK.BackColor = System.Drawing.Color.Silver
        Me.cmdAchsabsteckung_Meßwerte_OK.BorderColor = System.Drawing.Color.Black
        Me.cmdAchsabsteckung_Meßwerte_OK.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdAchsabsteckung_Meßwerte_OK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAchsabsteckung_Meßwerte_OK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAchsabsteckung_Meßwerte_OK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_Meßwerte_OK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_Meßwerte_OK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAchsabsteckung_Meßwerte_OK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdAchsabsteckung_Meßwerte_OK.ImageAlignment = CType(3, Renvaren.Controls.OutlookControls.Alignment)
        Me.cmdAchsabsteckung_Meßwerte_OK.ImageDefault = CType(resources.GetObject("cmdAchsabsteckung_Meßwerte_OK.ImageDefault"), System.Drawing.Image)
        Me.cmdAchsabsteckung_Meßwerte_OK.ImageVgaDefault = CType(resources.GetObject("cmdAchsabsteckung_Meßwerte_OK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAchsabsteckung_Meßwerte_OK.Location = New System.Drawing.Point(113, 152)
        Me.cmdAchsabsteckung_Meßwerte_OK.Name = "cmdAchsabsteckung_Meßwerte_OK"
        Me.cmdAchsabsteckung_Meßwerte_OK.Rechtsklick_möglich = False
        Me.cmdAchsabsteckung_Meßwerte_OK.Size = New System.Drawing.Size(89, 29)
        Me.cmdAchsabsteckung_Meßwerte_OK.TabIndex = 60
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
