Partial Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGPS_Messung))
        cmdLöschen = New MideVo_Controls.ImageButton_MideVo
        cmdHinzu = New MideVo_Controls.ImageButton_MideVo
        cmdRechtsNeu = New MideVo_Controls.ImageButton_MideVo
        cmdLinksNeu = New MideVo_Controls.ImageButton_MideVo
        cmdMessung_StartStop = New MideVo_Controls.ImageButton_MideVo
        tmr_GPS_Daten = New System.Windows.Forms.Timer()
        ImageList_FixStatus = New System.Windows.Forms.ImageList()
        ImageList_Sat_S = New System.Windows.Forms.ImageList()
        ImageList_Verbindung = New System.Windows.Forms.ImageList()
        cmdMessung_StartStop_Absteckung = New MideVo_Controls.ImageButton_MideVo
        cmdAbsteckung_Übernehmen = New MideVo_Controls.ImageButton_MideVo
        cmdAbsteckung_Abbrechen = New MideVo_Controls.ImageButton_MideVo
        ImageList_Pfeile = New System.Windows.Forms.ImageList()
        cmdXYZ = New MideVo_Controls.ImageButton_MideVo
        ImageList_XYZ = New System.Windows.Forms.ImageList()
        lbTrenner1 = New System.Windows.Forms.Label
        lbTrenner2 = New System.Windows.Forms.Label
        HeaderAbsteckung2 = New Renvaren.Controls.DetailView.Item()
        Antenne_Batteriestatus = New MideVo_Controls.BatteryLife_Dual_MideVo()
        Item9 = New Renvaren.Controls.DetailView.Item()
        Item20 = New Renvaren.Controls.DetailView.Item()
        Item23 = New Renvaren.Controls.DetailView.Item()
        Item27 = New Renvaren.Controls.DetailView.Item()
        Item35 = New Renvaren.Controls.DetailView.Item()
        Header_pnl_SG = New Renvaren.Controls.DetailView.Item()
        Header_pnl_SG_PNR = New Renvaren.Controls.DetailView.Item()
        Item26 = New Renvaren.Controls.DetailView.Item()
        Header_pnl_SG_Y = New Renvaren.Controls.DetailView.Item()
        Header_pnl_SG_X = New Renvaren.Controls.DetailView.Item()
        Item15 = New Renvaren.Controls.DetailView.Item()
        Header_pnl_SG_dY = New Renvaren.Controls.DetailView.Item()
        Header_pnl_SG_dX = New Renvaren.Controls.DetailView.Item()
        Item24 = New Renvaren.Controls.DetailView.Item()
        ItemÜbernehmenFrage = New Renvaren.Controls.DetailView.Item()
        Item34 = New Renvaren.Controls.DetailView.Item()
        Item36 = New Renvaren.Controls.DetailView.Item()
        Item37 = New Renvaren.Controls.DetailView.Item()
        HeaderAPkt_Y = New Renvaren.Controls.DetailView.Item()
        cmdSG_Abbrechen = New MideVo_Controls.ImageButton_MideVo
        cmdSG_Übernehmen = New MideVo_Controls.ImageButton_MideVo
        cmdMessung_StartStop_SG = New MideVo_Controls.ImageButton_MideVo
        Item48 = New Renvaren.Controls.DetailView.Item()
        ImageList_Absteckmodi = New System.Windows.Forms.ImageList()
        cmdAbsteckmodus = New MideVo_Controls.ImageButton_MideVo
        ImageList_Pfeil_Nord = New System.Windows.Forms.ImageList()
        CtrlGpsSkyPlot1 = New GEO_mobile.ctrlGpsSkyPlot()
        DetailView1 = New DetailView_MideVo()
        HeaderVerbindung = New Renvaren.Controls.DetailView.Item()
        HeaderVerbindung2 = New Renvaren.Controls.DetailView.Item()
        Item8 = New Renvaren.Controls.DetailView.Item()
        itmAntennenverbindung = New Renvaren.Controls.DetailView.Item()
        itmUndulationstabelle = New Renvaren.Controls.DetailView.Item()
        Item4 = New Renvaren.Controls.DetailView.Item()
        cmdGPS_Antenne_verbinden = New ItemLink_MideVo()
        HeaderGPS_Antenne_Status = New Renvaren.Controls.DetailView.Item()
        Item13 = New Renvaren.Controls.DetailView.Item()
        cmdGPS_Korrekturdaten_verbinden = New ItemLink_MideVo()
        HeaderGPS_Korrekturdaten_Status = New Renvaren.Controls.DetailView.Item()
        Item10 = New Renvaren.Controls.DetailView.Item()
        ItemPic_Satelliten_Summe_Verbindung = New ItemPicture_MideVo()
        ItemPic_Antennenstatus_Verbindung = New ItemPicture_MideVo()
        ItemPic_Datenstatus_Verbindung = New ItemPicture_MideVo()
        cmbTopografieModus = New ItemCombobox_MideVo()
        Item54 = New Renvaren.Controls.DetailView.Item()
        cmbMivimextionssatz = New ItemCombobox_MideVo()
        cmdMivimextionssatz_Info = New ItemLink_MideVo()
        Item49 = New Renvaren.Controls.DetailView.Item()
        cmdSeiteWechseln = New ItemLink_MideVo()
        ItemPageBreak_MideVo1 = New ItemPageBreak_MideVo()
        HeaderNeupunkte = New Renvaren.Controls.DetailView.Item()
        cmdNeupunktposition = New ItemLink_MideVo()
        Item6 = New Renvaren.Controls.DetailView.Item()
        cmbPunktcode_Dummy = New ItemCombobox_MideVo()
        cmbPunktcode = New ItemCombobox_MideVo()
        Item50 = New Renvaren.Controls.DetailView.Item()
        cmdPNR_N = New ItemLink_MideVo()
        txtPNR_N = New ItemTextBox_MideVo()
        ItemPic_Satelliten_Summe = New ItemPicture_MideVo()
        ItemPic_Antennenstatus = New ItemPicture_MideVo()
        ItemPic_Datenstatus = New ItemPicture_MideVo()
        ItemPic_Fix = New ItemPicture_MideVo()
        Item1 = New Renvaren.Controls.DetailView.Item()
        Item17 = New Renvaren.Controls.DetailView.Item()
        txtAntennenhöhe = New ItemNumeric_MideVo()
        txtKQ_2D_3D = New Renvaren.Controls.DetailView.Item()
        txtDOP = New Renvaren.Controls.DetailView.Item()
        Item2 = New Renvaren.Controls.DetailView.Item()
        Item3 = New Renvaren.Controls.DetailView.Item()
        Item43 = New Renvaren.Controls.DetailView.Item()
        txtBemerkungZielpunkt = New ItemTextBox_MideVo()
        Item7 = New Renvaren.Controls.DetailView.Item()
        txtSY = New ItemTextBox_MideVo()
        txtABM = New ItemNumeric_MideVo()
        Item46 = New Renvaren.Controls.DetailView.Item()
        txtGST = New ItemNumeric_MideVo()
        txtDES = New ItemNumeric_MideVo()
        Item47 = New Renvaren.Controls.DetailView.Item()
        txtKST = New ItemNumeric_MideVo()
        txtSH = New ItemNumeric_MideVo()
        cmbOA = New ItemCombobox_MideVo()
        ItemAGLinienartOben = New Renvaren.Controls.DetailView.Item()
        itmAGLinienart = New ItemTextBox_MideVo()
        ItemAGLinienartUnten = New Renvaren.Controls.DetailView.Item()
        Item11 = New Renvaren.Controls.DetailView.Item()
        txtKQ_2D_3D_Hochformat = New Renvaren.Controls.DetailView.Item()
        txtDOP_Hochformat = New Renvaren.Controls.DetailView.Item()
        ItemPageBreak2 = New ItemPageBreak_MideVo()
        HeaderAbsteckung = New Renvaren.Controls.DetailView.Item()
        HeaderAbsteckungPosition = New Renvaren.Controls.DetailView.Item()
        Item19 = New Renvaren.Controls.DetailView.Item()
        cmdPNR_Absteckung = New ItemLink_MideVo()
        txtPNR_Absteckung = New ItemTextBox_MideVo()
        ItemAbst_XY = New Renvaren.Controls.DetailView.Item()
        HeaderAbstPkt_Y = New Renvaren.Controls.DetailView.Item()
        HeaderAbstPkt_X = New Renvaren.Controls.DetailView.Item()
        Item18 = New Renvaren.Controls.DetailView.Item()
        Item29 = New Renvaren.Controls.DetailView.Item()
        Item14 = New Renvaren.Controls.DetailView.Item()
        txtKQ_2D_3D_Absteckung = New Renvaren.Controls.DetailView.Item()
        txtDOP_Absteckung = New Renvaren.Controls.DetailView.Item()
        Item16 = New Renvaren.Controls.DetailView.Item()
        txtAbsteckung_Antennenhöhe = New ItemNumeric_MideVo()
        Item31 = New Renvaren.Controls.DetailView.Item()
        Item30 = New Renvaren.Controls.DetailView.Item()
        HeaderAbsteckungDQPic = New ItemPicture_MideVo()
        HeaderAbsteckungDQ = New Renvaren.Controls.DetailView.Item()
        HeaderAbsteckungDLPic = New ItemPicture_MideVo()
        HeaderAbsteckungDL = New Renvaren.Controls.DetailView.Item()
        HeaderAbsteckungDZPic = New ItemPicture_MideVo()
        HeaderAbsteckungDZ = New Renvaren.Controls.DetailView.Item()
        Item12 = New Renvaren.Controls.DetailView.Item()
        Item22 = New Renvaren.Controls.DetailView.Item()
        Item44 = New Renvaren.Controls.DetailView.Item()
        txtAbsteckung_SY = New ItemTextBox_MideVo()
        txtAbsteckung_Bemerkung = New ItemTextBox_MideVo()
        Item42 = New Renvaren.Controls.DetailView.Item()
        ItemAbsteckung_Ergebnis_dS = New Renvaren.Controls.DetailView.Item()
        ItemAbsteckung_Ergebnis_dZ = New Renvaren.Controls.DetailView.Item()
        txtKQ_2D_3D_Absteckung_Hochformat = New Renvaren.Controls.DetailView.Item()
        ItemAbsteckung_Ergebnis_dS_Hochformat = New Renvaren.Controls.DetailView.Item()
        txtDOP_Absteckung_Hochformat = New Renvaren.Controls.DetailView.Item()
        ItemAbsteckung_Ergebnis_dZ_Hochformat = New Renvaren.Controls.DetailView.Item()
        ItemPic_Satelliten_Summe_Absteckung = New ItemPicture_MideVo()
        ItemPic_Antennenstatus_Absteckung = New ItemPicture_MideVo()
        ItemPic_Datenstatus_Absteckung = New ItemPicture_MideVo()
        ItemPic_Fix_Absteckung = New ItemPicture_MideVo()
        ItemPageBreak4 = New ItemPageBreak_MideVo()
        HeaderAchsabsteckung = New Renvaren.Controls.DetailView.Item()
        HeaderAchsabsteckungPosition = New Renvaren.Controls.DetailView.Item()
        Item5 = New Renvaren.Controls.DetailView.Item()
        cmbAchse = New ItemCombobox_MideVo()
        Item51 = New Renvaren.Controls.DetailView.Item()
        cmdSG_Punkt_A = New ItemLink_MideVo()
        txtSG_Punkt_A = New ItemTextBox_MideVo()
        HeaderSG_Länge1 = New Renvaren.Controls.DetailView.Item()
        Item21 = New Renvaren.Controls.DetailView.Item()
        cmdSG_Punkt_E = New ItemLink_MideVo()
        txtSG_Punkt_E = New ItemTextBox_MideVo()
        HeaderSG_Länge2 = New Renvaren.Controls.DetailView.Item()
        Item25 = New Renvaren.Controls.DetailView.Item()
        HeaderSG_Länge_Hochformat = New Renvaren.Controls.DetailView.Item()
        Item28 = New Renvaren.Controls.DetailView.Item()
        Item38 = New Renvaren.Controls.DetailView.Item()
        txtKQ_2D_3D_Achsabsteckung = New Renvaren.Controls.DetailView.Item()
        txtDOP_Achsabsteckung = New Renvaren.Controls.DetailView.Item()
        txtAchsabsteckung_Antennenhöhe = New ItemNumeric_MideVo()
        Item41 = New Renvaren.Controls.DetailView.Item()
        HeaderAchsabsteckungDQPic = New ItemPicture_MideVo()
        HeaderAchsabsteckungDQ = New Renvaren.Controls.DetailView.Item()
        HeaderAchsabsteckungDLPic = New ItemPicture_MideVo()
        HeaderAchsabsteckungDL = New Renvaren.Controls.DetailView.Item()
        HeaderAchsabsteckungDZPic = New ItemPicture_MideVo()
        HeaderAchsabsteckungDZ = New Renvaren.Controls.DetailView.Item()
        Item39 = New Renvaren.Controls.DetailView.Item()
        Item40 = New Renvaren.Controls.DetailView.Item()
        Item32 = New Renvaren.Controls.DetailView.Item()
        cmdSG_Punkt_N = New ItemLink_MideVo()
        txtSG_Punkt_N = New ItemTextBox_MideVo()
        Item45 = New Renvaren.Controls.DetailView.Item()
        txtAchsabsteckung_SY = New ItemTextBox_MideVo()
        txtAchsabsteckung_Bemerkung = New ItemTextBox_MideVo()
        Item33 = New Renvaren.Controls.DetailView.Item()
        txtKQ_2D_3D_Achsabsteckung_Hochformat = New Renvaren.Controls.DetailView.Item()
        txtDOP_Achsabsteckung_Hochformat = New Renvaren.Controls.DetailView.Item()
        ItemPic_Fix_Achsabsteckung = New ItemPicture_MideVo()
        ItemPic_Satelliten_Summe_Achsabsteckung = New ItemPicture_MideVo()
        ItemPic_Antennenstatus_Achsabsteckung = New ItemPicture_MideVo()
        ItemPic_Datenstatus_Achsabsteckung = New ItemPicture_MideVo()
        ItemPageBreak_Achsabsteckung = New ItemPageBreak_MideVo()
        HeaderSkyPlot = New Renvaren.Controls.DetailView.Item()
        HeaderSkyPlot2 = New Renvaren.Controls.DetailView.Item()
        ItemPic_Satelliten_Summe_SkyPlot = New ItemPicture_MideVo()
        ItemPic_Antennenstatus_SkyPlot = New ItemPicture_MideVo()
        ItemPic_Datenstatus_SkyPlot = New ItemPicture_MideVo()
        ItemPageBreak_MideVo2 = New ItemPageBreak_MideVo()
        HeaderAntennentest = New Renvaren.Controls.DetailView.Item()
        HeaderAntennentest2 = New Renvaren.Controls.DetailView.Item()
        ItemPic_Satelliten_Summe_Antennentest = New ItemPicture_MideVo()
        ItemPic_Antennenstatus_Antennentest = New ItemPicture_MideVo()
        ItemPic_Datenstatus_Antennentest = New ItemPicture_MideVo()
        Item52 = New Renvaren.Controls.DetailView.Item()
        itmEpochen_Antennentest = New Renvaren.Controls.DetailView.Item()
        txtKQ_2D_3D_Antennentest = New Renvaren.Controls.DetailView.Item()
        txtEpochen_Antennentest = New ItemNumeric_MideVo()
        txtDOP_Antennentest = New Renvaren.Controls.DetailView.Item()
        ItemPic_Fix_Antennentest = New ItemPicture_MideVo()
        Item53 = New Renvaren.Controls.DetailView.Item()
        cmdAntennentest = New ItemLink_MideVo()
        itmDurchläufe_Antennentest = New Renvaren.Controls.DetailView.Item()
        ItemPageBreak_Antennentest = New ItemPageBreak_MideVo()
        ItemTextBox_MideVo1 = New ItemTextBox_MideVo()
        ItemNumeric_MideVo2 = New ItemNumeric_MideVo()
        Header_pnl_SG_Y_Pic = New ItemPicture_MideVo()
        Header_pnl_SG_dY_Pic = New ItemPicture_MideVo()
        Header_pnl_SG_dX_Pic = New ItemPicture_MideVo()
        ItemPicture_MideVo1 = New ItemPicture_MideVo()
        ItemPicture_MideVo2 = New ItemPicture_MideVo()
        ItemLink_MideVo1 = New ItemLink_MideVo()
        txtAbsteckung_RH = New ItemNumeric_MideVo()
        ImageList_FixStatus64 = New System.Windows.Forms.ImageList()
        ImageList_Verbindung32 = New System.Windows.Forms.ImageList()
        ImageList_Sat_S64 = New System.Windows.Forms.ImageList()
        cmdBogenschnitt = New MideVo_Controls.ImageButton_MideVo
        cmdAchse_Maße = New MideVo_Controls.ImageButton_MideVo
        cmdAchse_Löschen = New MideVo_Controls.ImageButton_MideVo
        cmdAchse_Hinzu = New MideVo_Controls.ImageButton_MideVo
        ListBox_Antennentest = New System.Windows.Forms.ListBox()
        cmdPunktverschub = New MideVo_Controls.ImageButton_MideVo
        ImageList_Punktverschub = New System.Windows.Forms.ImageList()
        cmdAGDialog = New MideVo_Controls.ImageButton_MideVo
        cmdAGLinienarten = New GEO_mobile.frmGPS_Messung.AGLinienartenButton
        cmdAGLinienfunktion = New MideVo_Controls.ImageButton_MideVo
        cmdAGBogenfunktion = New MideVo_Controls.ImageButton_MideVo
        itmAntennentyp = New Renvaren.Controls.DetailView.Item()
        cmdFoto = New MideVo_Controls.ImageButton_MideVo
        CType(cmdLöschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdHinzu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdRechtsNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdLinksNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdMessung_StartStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdMessung_StartStop_Absteckung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdAbsteckung_Übernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdAbsteckung_Abbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdXYZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdSG_Abbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdSG_Übernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdMessung_StartStop_SG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdAbsteckmodus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdBogenschnitt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdAchse_Maße, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdAchse_Löschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdAchse_Hinzu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdPunktverschub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdAGDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdAGLinienarten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdAGLinienfunktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdAGBogenfunktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdLöschen
        '
        Me.cmdLöschen.BackColor = System.Drawing.Color.Silver
        Me.cmdLöschen.BorderColor = System.Drawing.Color.Black
        Me.cmdLöschen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.BorderFlat
        Me.cmdLöschen.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdLöschen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLöschen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLöschen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdLöschen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdLöschen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdLöschen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdLöschen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
        Me.cmdLöschen.ImageDefault = CType(resources.GetObject("cmdLöschen.ImageDefault"), System.Drawing.Image)
        Me.cmdLöschen.ImageVgaDefault = CType(resources.GetObject("cmdLöschen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLöschen.Location = New System.Drawing.Point(235, 186)
        Me.cmdLöschen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLöschen.Name = "cmdLöschen"
        Me.cmdLöschen.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdLöschen.Rechtsklick_möglich = False
        Me.cmdLöschen.Size = New System.Drawing.Size(36, 24)
        Me.cmdLöschen.StretchImage = True
        Me.cmdLöschen.TabIndex = 71
        Me.cmdLöschen.Visible = False
        Me.cmdLöschen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdHinzu
        '
        Me.cmdHinzu.BackColor = System.Drawing.Color.Silver
        Me.cmdHinzu.BorderColor = System.Drawing.Color.Black
        Me.cmdHinzu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.BorderFlat
        Me.cmdHinzu.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdHinzu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdHinzu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdHinzu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdHinzu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdHinzu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdHinzu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdHinzu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdHinzu.ImageDefault = CType(resources.GetObject("cmdHinzu.ImageDefault"), System.Drawing.Image)
        Me.cmdHinzu.ImageVgaDefault = CType(resources.GetObject("cmdHinzu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdHinzu.Location = New System.Drawing.Point(169, 186)
        Me.cmdHinzu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdHinzu.Name = "cmdHinzu"
        Me.cmdHinzu.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdHinzu.Rechtsklick_möglich = False
        Me.cmdHinzu.Size = New System.Drawing.Size(36, 24)
        Me.cmdHinzu.StretchImage = True
        Me.cmdHinzu.TabIndex = 70
        Me.cmdHinzu.Visible = False
        Me.cmdHinzu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdRechtsNeu
        '
        Me.cmdRechtsNeu.BackColor = System.Drawing.Color.Silver
        Me.cmdRechtsNeu.BorderColor = System.Drawing.Color.Black
        Me.cmdRechtsNeu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.BorderFlat
        Me.cmdRechtsNeu.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdRechtsNeu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdRechtsNeu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdRechtsNeu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdRechtsNeu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdRechtsNeu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdRechtsNeu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdRechtsNeu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Weiter
        Me.cmdRechtsNeu.ImageDefault = CType(resources.GetObject("cmdRechtsNeu.ImageDefault"), System.Drawing.Image)
        Me.cmdRechtsNeu.ImageVgaDefault = CType(resources.GetObject("cmdRechtsNeu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdRechtsNeu.Location = New System.Drawing.Point(103, 186)
        Me.cmdRechtsNeu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdRechtsNeu.Name = "cmdRechtsNeu"
        Me.cmdRechtsNeu.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdRechtsNeu.Rechtsklick_möglich = False
        Me.cmdRechtsNeu.Size = New System.Drawing.Size(36, 24)
        Me.cmdRechtsNeu.StretchImage = True
        Me.cmdRechtsNeu.TabIndex = 69
        Me.cmdRechtsNeu.Visible = False
        Me.cmdRechtsNeu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdLinksNeu
        '
        Me.cmdLinksNeu.BackColor = System.Drawing.Color.Silver
        Me.cmdLinksNeu.BorderColor = System.Drawing.Color.Black
        Me.cmdLinksNeu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.BorderFlat
        Me.cmdLinksNeu.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdLinksNeu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLinksNeu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLinksNeu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdLinksNeu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdLinksNeu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdLinksNeu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdLinksNeu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Zurück
        Me.cmdLinksNeu.ImageDefault = CType(resources.GetObject("cmdLinksNeu.ImageDefault"), System.Drawing.Image)
        Me.cmdLinksNeu.ImageVgaDefault = CType(resources.GetObject("cmdLinksNeu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLinksNeu.Location = New System.Drawing.Point(37, 186)
        Me.cmdLinksNeu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLinksNeu.Name = "cmdLinksNeu"
        Me.cmdLinksNeu.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdLinksNeu.Rechtsklick_möglich = False
        Me.cmdLinksNeu.Size = New System.Drawing.Size(36, 24)
        Me.cmdLinksNeu.StretchImage = True
        Me.cmdLinksNeu.TabIndex = 68
        Me.cmdLinksNeu.Visible = False
        Me.cmdLinksNeu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdMessung_StartStop
        '
        Me.cmdMessung_StartStop.BackColor = System.Drawing.Color.Silver
        Me.cmdMessung_StartStop.BorderColor = System.Drawing.Color.Black
        Me.cmdMessung_StartStop.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.BorderFlat
        Me.cmdMessung_StartStop.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdMessung_StartStop.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMessung_StartStop.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMessung_StartStop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdMessung_StartStop.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdMessung_StartStop.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdMessung_StartStop.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdMessung_StartStop.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMessung_StartStop.Location = New System.Drawing.Point(7, 65)
        Me.cmdMessung_StartStop.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdMessung_StartStop.Name = "cmdMessung_StartStop"
        Me.cmdMessung_StartStop.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdMessung_StartStop.Rechtsklick_möglich = True
        Me.cmdMessung_StartStop.Size = New System.Drawing.Size(121, 24)
        Me.cmdMessung_StartStop.StretchImage = True
        Me.cmdMessung_StartStop.TabIndex = 72
        Me.cmdMessung_StartStop.Text = "Messung starten"
        Me.cmdMessung_StartStop.Visible = False
        Me.cmdMessung_StartStop.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'tmr_GPS_Daten
        '
        Me.tmr_GPS_Daten.Interval = 400
        '
        'ImageList_FixStatus
        '
        Me.ImageList_FixStatus.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList_FixStatus.Images.Clear()
        Me.ImageList_FixStatus.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList_FixStatus.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList_FixStatus.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList_FixStatus.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        '
        'ImageList_Sat_S
        '
        Me.ImageList_Sat_S.ImageSize = New System.Drawing.Size(32, 16)
        Me.ImageList_Sat_S.Images.Clear()
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource9"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource10"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource11"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource12"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource13"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource14"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource15"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource16"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource17"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource18"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource19"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource20"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource21"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource22"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource23"), System.Drawing.Image))
        Me.ImageList_Sat_S.Images.Add(CType(resources.GetObject("resource24"), System.Drawing.Image))
        '
        'ImageList_Verbindung
        '
        Me.ImageList_Verbindung.Images.Clear()
        Me.ImageList_Verbindung.Images.Add(CType(resources.GetObject("resource25"), System.Drawing.Image))
        Me.ImageList_Verbindung.Images.Add(CType(resources.GetObject("resource26"), System.Drawing.Image))
        Me.ImageList_Verbindung.Images.Add(CType(resources.GetObject("resource27"), System.Drawing.Image))
        Me.ImageList_Verbindung.Images.Add(CType(resources.GetObject("resource28"), System.Drawing.Image))
        '
        'cmdMessung_StartStop_Absteckung
        '
        Me.cmdMessung_StartStop_Absteckung.BackColor = System.Drawing.Color.Silver
        Me.cmdMessung_StartStop_Absteckung.BorderColor = System.Drawing.Color.Black
        Me.cmdMessung_StartStop_Absteckung.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.BorderFlat
        Me.cmdMessung_StartStop_Absteckung.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdMessung_StartStop_Absteckung.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMessung_StartStop_Absteckung.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMessung_StartStop_Absteckung.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdMessung_StartStop_Absteckung.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdMessung_StartStop_Absteckung.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdMessung_StartStop_Absteckung.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdMessung_StartStop_Absteckung.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMessung_StartStop_Absteckung.Location = New System.Drawing.Point(37, 79)
        Me.cmdMessung_StartStop_Absteckung.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdMessung_StartStop_Absteckung.Name = "cmdMessung_StartStop_Absteckung"
        Me.cmdMessung_StartStop_Absteckung.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdMessung_StartStop_Absteckung.Rechtsklick_möglich = True
        Me.cmdMessung_StartStop_Absteckung.Size = New System.Drawing.Size(145, 24)
        Me.cmdMessung_StartStop_Absteckung.StretchImage = True
        Me.cmdMessung_StartStop_Absteckung.TabIndex = 73
        Me.cmdMessung_StartStop_Absteckung.Text = "Messung starten"
        Me.cmdMessung_StartStop_Absteckung.Visible = False
        Me.cmdMessung_StartStop_Absteckung.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbsteckung_Übernehmen
        '
        Me.cmdAbsteckung_Übernehmen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbsteckung_Übernehmen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbsteckung_Übernehmen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.BorderFlat
        Me.cmdAbsteckung_Übernehmen.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAbsteckung_Übernehmen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbsteckung_Übernehmen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbsteckung_Übernehmen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAbsteckung_Übernehmen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdAbsteckung_Übernehmen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdAbsteckung_Übernehmen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdAbsteckung_Übernehmen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdAbsteckung_Übernehmen.ImageDefault = CType(resources.GetObject("cmdAbsteckung_Übernehmen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_Übernehmen.ImageVgaDefault = CType(resources.GetObject("cmdAbsteckung_Übernehmen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_Übernehmen.Location = New System.Drawing.Point(169, 186)
        Me.cmdAbsteckung_Übernehmen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbsteckung_Übernehmen.Name = "cmdAbsteckung_Übernehmen"
        Me.cmdAbsteckung_Übernehmen.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAbsteckung_Übernehmen.Rechtsklick_möglich = False
        Me.cmdAbsteckung_Übernehmen.Size = New System.Drawing.Size(36, 24)
        Me.cmdAbsteckung_Übernehmen.StretchImage = True
        Me.cmdAbsteckung_Übernehmen.TabIndex = 74
        Me.cmdAbsteckung_Übernehmen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdAbsteckung_Übernehmen.Visible = False
        Me.cmdAbsteckung_Übernehmen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbsteckung_Abbrechen
        '
        Me.cmdAbsteckung_Abbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbsteckung_Abbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbsteckung_Abbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.BorderFlat
        Me.cmdAbsteckung_Abbrechen.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAbsteckung_Abbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbsteckung_Abbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbsteckung_Abbrechen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAbsteckung_Abbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdAbsteckung_Abbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdAbsteckung_Abbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdAbsteckung_Abbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbsteckung_Abbrechen.ImageDefault = CType(resources.GetObject("cmdAbsteckung_Abbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_Abbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbsteckung_Abbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_Abbrechen.Location = New System.Drawing.Point(235, 186)
        Me.cmdAbsteckung_Abbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbsteckung_Abbrechen.Name = "cmdAbsteckung_Abbrechen"
        Me.cmdAbsteckung_Abbrechen.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAbsteckung_Abbrechen.Rechtsklick_möglich = False
        Me.cmdAbsteckung_Abbrechen.Size = New System.Drawing.Size(36, 24)
        Me.cmdAbsteckung_Abbrechen.StretchImage = True
        Me.cmdAbsteckung_Abbrechen.TabIndex = 75
        Me.cmdAbsteckung_Abbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdAbsteckung_Abbrechen.Visible = False
        Me.cmdAbsteckung_Abbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'ImageList_Pfeile
        '
        Me.ImageList_Pfeile.Images.Clear()
        Me.ImageList_Pfeile.Images.Add(CType(resources.GetObject("resource29"), System.Drawing.Image))
        Me.ImageList_Pfeile.Images.Add(CType(resources.GetObject("resource30"), System.Drawing.Image))
        Me.ImageList_Pfeile.Images.Add(CType(resources.GetObject("resource31"), System.Drawing.Image))
        Me.ImageList_Pfeile.Images.Add(CType(resources.GetObject("resource32"), System.Drawing.Image))
        '
        'cmdXYZ
        '
        Me.cmdXYZ.BackColor = System.Drawing.Color.Silver
        Me.cmdXYZ.BorderColor = System.Drawing.Color.Black
        Me.cmdXYZ.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.BorderFlat
        Me.cmdXYZ.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdXYZ.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdXYZ.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdXYZ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdXYZ.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdXYZ.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdXYZ.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdXYZ.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdXYZ.ImageDefault = CType(resources.GetObject("cmdXYZ.ImageDefault"), System.Drawing.Image)
        Me.cmdXYZ.ImageVgaDefault = CType(resources.GetObject("cmdXYZ.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdXYZ.Location = New System.Drawing.Point(274, 148)
        Me.cmdXYZ.MaxStretchImageSize = New System.Drawing.Size(28, 28)
        Me.cmdXYZ.Name = "cmdXYZ"
        Me.cmdXYZ.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdXYZ.Rechtsklick_möglich = False
        Me.cmdXYZ.Size = New System.Drawing.Size(36, 32)
        Me.cmdXYZ.StretchImage = True
        Me.cmdXYZ.TabIndex = 76
        Me.cmdXYZ.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdXYZ.Visible = False
        Me.cmdXYZ.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'ImageList_XYZ
        '
        Me.ImageList_XYZ.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList_XYZ.Images.Clear()
        Me.ImageList_XYZ.Images.Add(CType(resources.GetObject("resource33"), System.Drawing.Image))
        Me.ImageList_XYZ.Images.Add(CType(resources.GetObject("resource34"), System.Drawing.Image))
        '
        'lbTrenner1
        '
        Me.lbTrenner1.BackColor = System.Drawing.Color.Gray
        Me.lbTrenner1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbTrenner1.Location = New System.Drawing.Point(225, 16)
        Me.lbTrenner1.Name = "lbTrenner1"
        Me.lbTrenner1.Size = New System.Drawing.Size(1, 85)
        Me.lbTrenner1.Text = "Label1"
        Me.lbTrenner1.Visible = False
        '
        'lbTrenner2
        '
        Me.lbTrenner2.BackColor = System.Drawing.Color.Gray
        Me.lbTrenner2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbTrenner2.Location = New System.Drawing.Point(225, 100)
        Me.lbTrenner2.Name = "lbTrenner2"
        Me.lbTrenner2.Size = New System.Drawing.Size(95, 1)
        Me.lbTrenner2.Text = "Label2"
        Me.lbTrenner2.Visible = False
        '
        'HeaderAbsteckung2
        '
        Me.HeaderAbsteckung2.Enabled = False
        Me.HeaderAbsteckung2.Height = 0
        Me.HeaderAbsteckung2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAbsteckung2.ItemWidth = 130
        Me.HeaderAbsteckung2.Label = "Punkt 123 von 123"
        Me.HeaderAbsteckung2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderAbsteckung2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderAbsteckung2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderAbsteckung2.Name = "HeaderAbsteckung2"
        Me.HeaderAbsteckung2.NewLine = False
        Me.HeaderAbsteckung2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.VS2003
        '
        'Antenne_Batteriestatus
        '
        Me.Antenne_Batteriestatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Antenne_Batteriestatus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular)
        Me.Antenne_Batteriestatus.ForeColor = System.Drawing.Color.White
        Me.Antenne_Batteriestatus.Location = New System.Drawing.Point(209, 21)
        Me.Antenne_Batteriestatus.Name = "Antenne_Batteriestatus"
        Me.Antenne_Batteriestatus.Size = New System.Drawing.Size(100, 34)
        Me.Antenne_Batteriestatus.TabIndex = 83
        Me.Antenne_Batteriestatus.Visible = False
        '
        'Item9
        '
        Me.Item9.Name = "Item9"
        '
        'Item20
        '
        Me.Item20.Enabled = False
        Me.Item20.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item20.Label = "5725548"
        Me.Item20.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Item20.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.Item20.Name = "Item20"
        Me.Item20.NewLine = False
        '
        'Item23
        '
        Me.Item23.Enabled = False
        Me.Item23.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item23.Label = "3409005"
        Me.Item23.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Item23.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.Item23.Name = "Item23"
        Me.Item23.NewLine = False
        '
        'Item27
        '
        Me.Item27.Label = "t(A-E):"
        Me.Item27.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Item27.LabelWidth = 70
        Me.Item27.Name = "Item27"
        Me.Item27.NewLine = False
        Me.Item27.Text = "0"
        Me.Item27.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item35
        '
        Me.Item35.Height = 19
        Me.Item35.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item35.Label = "Richtung:"
        Me.Item35.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Item35.LabelWidth = 70
        Me.Item35.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.Item35.Name = "Item35"
        Me.Item35.NewLine = False
        Me.Item35.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Header_pnl_SG
        '
        Me.Header_pnl_SG.Enabled = False
        Me.Header_pnl_SG.Height = 0
        Me.Header_pnl_SG.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG.Label = "Referenzgerade"
        Me.Header_pnl_SG.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Header_pnl_SG.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Header_pnl_SG.Name = "Header_pnl_SG"
        Me.Header_pnl_SG.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.VS2003
        '
        'Header_pnl_SG_PNR
        '
        Me.Header_pnl_SG_PNR.Enabled = False
        Me.Header_pnl_SG_PNR.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_PNR.Label = "PNR: 1234567890 - 6789012345"
        Me.Header_pnl_SG_PNR.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header_pnl_SG_PNR.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Header_pnl_SG_PNR.LabelWidth = 175
        Me.Header_pnl_SG_PNR.Name = "Header_pnl_SG_PNR"
        Me.Header_pnl_SG_PNR.Text = "L: 12345.123"
        Me.Header_pnl_SG_PNR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Item26
        '
        Me.Item26.Enabled = False
        Me.Item26.Height = 12
        Me.Item26.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item26.Name = "Item26"
        '
        'Header_pnl_SG_Y
        '
        Me.Header_pnl_SG_Y.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_Y.ItemWidth = 120
        Me.Header_pnl_SG_Y.Label = "Y:"
        Me.Header_pnl_SG_Y.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_Y.LabelWidth = 25
        Me.Header_pnl_SG_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.Header_pnl_SG_Y.Name = "Header_pnl_SG_Y"
        Me.Header_pnl_SG_Y.NewLine = False
        Me.Header_pnl_SG_Y.Text = "12345.123"
        Me.Header_pnl_SG_Y.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Header_pnl_SG_X
        '
        Me.Header_pnl_SG_X.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_X.Label = "X:"
        Me.Header_pnl_SG_X.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_X.LabelWidth = 43
        Me.Header_pnl_SG_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.Header_pnl_SG_X.Name = "Header_pnl_SG_X"
        Me.Header_pnl_SG_X.NewLine = False
        Me.Header_pnl_SG_X.Text = "12345.123"
        Me.Header_pnl_SG_X.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item15
        '
        Me.Item15.Enabled = False
        Me.Item15.Height = 8
        Me.Item15.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item15.Name = "Item15"
        '
        'Header_pnl_SG_dY
        '
        Me.Header_pnl_SG_dY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_dY.ItemWidth = 120
        Me.Header_pnl_SG_dY.Label = "ΔY:"
        Me.Header_pnl_SG_dY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_dY.LabelWidth = 25
        Me.Header_pnl_SG_dY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.Header_pnl_SG_dY.Name = "Header_pnl_SG_dY"
        Me.Header_pnl_SG_dY.NewLine = False
        Me.Header_pnl_SG_dY.Text = "12345.123"
        Me.Header_pnl_SG_dY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Header_pnl_SG_dX
        '
        Me.Header_pnl_SG_dX.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_dX.Label = "ΔX:"
        Me.Header_pnl_SG_dX.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_dX.LabelWidth = 25
        Me.Header_pnl_SG_dX.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.Header_pnl_SG_dX.Name = "Header_pnl_SG_dX"
        Me.Header_pnl_SG_dX.NewLine = False
        Me.Header_pnl_SG_dX.Text = "12345.123"
        Me.Header_pnl_SG_dX.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item24
        '
        Me.Item24.Enabled = False
        Me.Item24.Height = 12
        Me.Item24.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item24.Name = "Item24"
        '
        'ItemÜbernehmenFrage
        '
        Me.ItemÜbernehmenFrage.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemÜbernehmenFrage.LabelWidth = 0
        Me.ItemÜbernehmenFrage.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.ItemÜbernehmenFrage.Name = "ItemÜbernehmenFrage"
        Me.ItemÜbernehmenFrage.Text = "Meßwerte / Koordinaten übernehmen?"
        Me.ItemÜbernehmenFrage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemÜbernehmenFrage.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item34
        '
        Me.Item34.Name = "Item34"
        '
        'Item36
        '
        Me.Item36.Name = "Item36"
        '
        'Item37
        '
        Me.Item37.Name = "Item37"
        '
        'HeaderAPkt_Y
        '
        Me.HeaderAPkt_Y.Enabled = False
        Me.HeaderAPkt_Y.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAPkt_Y.Label = "3409005"
        Me.HeaderAPkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderAPkt_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderAPkt_Y.Name = "HeaderAPkt_Y"
        Me.HeaderAPkt_Y.NewLine = False
        '
        'cmdSG_Abbrechen
        '
        Me.cmdSG_Abbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdSG_Abbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdSG_Abbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.BorderFlat
        Me.cmdSG_Abbrechen.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdSG_Abbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSG_Abbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSG_Abbrechen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdSG_Abbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdSG_Abbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdSG_Abbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRightInverted)
        Me.cmdSG_Abbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdSG_Abbrechen.ImageDefault = CType(resources.GetObject("cmdSG_Abbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdSG_Abbrechen.ImageVgaDefault = CType(resources.GetObject("cmdSG_Abbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdSG_Abbrechen.Location = New System.Drawing.Point(235, 186)
        Me.cmdSG_Abbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdSG_Abbrechen.Name = "cmdSG_Abbrechen"
        Me.cmdSG_Abbrechen.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdSG_Abbrechen.Rechtsklick_möglich = False
        Me.cmdSG_Abbrechen.Size = New System.Drawing.Size(36, 24)
        Me.cmdSG_Abbrechen.StretchImage = True
        Me.cmdSG_Abbrechen.TabIndex = 92
        Me.cmdSG_Abbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        
        ' Rest auf Teil2 des Initialisierers auslagern (wegen Begränzung auf 65.535 Zeichen je Prozedur)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()

    End Sub

End Class
