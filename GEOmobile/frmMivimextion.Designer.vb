Partial Class frmMivimextion
    Inherits MideVo_Controls.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMivimextion))
        Me.Grid_Paßpunkte = New Renvaren.Controls.SmartGrid.SmartGrid()
        Me.colNr = New Renvaren.Controls.SmartGrid.Column()
        Me.colPNR_alt = New Renvaren.Controls.SmartGrid.Column()
        Me.colPNR_neu = New Renvaren.Controls.SmartGrid.Column()
        Me.colAktiv = New Renvaren.Controls.SmartGrid.Column()
        Me.StylePNR = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleTitel = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleNr = New Renvaren.Controls.SmartGrid.Style()
        Me.StylePNR_Neupunkt = New Renvaren.Controls.SmartGrid.Style()
        Me.Grid_Ergebnisse = New Renvaren.Controls.SmartGrid.SmartGrid()
        Me.colPNR = New Renvaren.Controls.SmartGrid.Column()
        Me.ColDS = New Renvaren.Controls.SmartGrid.Column()
        Me.ColDS1 = New Renvaren.Controls.SmartGrid.Column()
        Me.ColR = New Renvaren.Controls.SmartGrid.Column()
        Me.ColDZ = New Renvaren.Controls.SmartGrid.Column()
        Me.StyleTitelE = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleNormalE = New Renvaren.Controls.SmartGrid.Style()
        Me.cmdRechtsNeu = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdLinksNeu = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdLöschen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdHinzu = New MideVo_Controls.ImageButton_MideVo()
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.HeaderTitelB = New Renvaren.Controls.DetailView.Item()
        Me.ItemPicture_Speichern1 = New ItemPicture_MideVo()
        Me.ItemPicture_Speichern2 = New ItemPicture_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderEingabePaßpunkte = New Renvaren.Controls.DetailView.Item()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.cmbLST_alt = New ItemCombobox_MideVo()
        Me.itmLST_neu = New Renvaren.Controls.DetailView.Item()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.itmTrennerPaßpunktTrafo = New Renvaren.Controls.DetailView.Item()
        Me.cmdSeiteWechseln = New ItemLink_MideVo()
        Me.ItemPageBreak1 = New ItemPageBreak_MideVo()
        Me.HeaderTitel2 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderTitel2B = New Renvaren.Controls.DetailView.Item()
        Me.ItemPicture_Speichern11 = New ItemPicture_MideVo()
        Me.ItemPicture_Speichern12 = New ItemPicture_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.itmAnzahlPP = New Renvaren.Controls.DetailView.Item()
        Me.itmMaxDH = New Renvaren.Controls.DetailView.Item()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.cmbMaßstab = New ItemCombobox_MideVo()
        Me.itmStandpunkthöhe = New Renvaren.Controls.DetailView.Item()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.cmbRestklaffenVerteilen = New ItemCombobox_MideVo()
        Me.itmVerdrehung = New Renvaren.Controls.DetailView.Item()
        Me.itm_DS_Trenner = New Renvaren.Controls.DetailView.Item()
        Me.itmStrecke = New Renvaren.Controls.DetailView.Item()
        Me.itm_DS_Trenner_2 = New Renvaren.Controls.DetailView.Item()
        Me.itmDS = New Renvaren.Controls.DetailView.Item()
        Me.itmDS_erlaubt = New Renvaren.Controls.DetailView.Item()
        Me.itmFüller_Seite2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdTrafoSpeichern = New ItemLink_MideVo()
        Me.cmdStreckendifferenz = New ItemLink_MideVo()
        Me.cmdGrafik = New ItemLink_MideVo()
        Me.cmdMivimextion = New ItemLink_MideVo()
        Me.ItemPageBreak2 = New ItemPageBreak_MideVo()
        Me.HeaderTitel3 = New Renvaren.Controls.DetailView.Item()
        Me.cmdTitel3B = New ItemLink_MideVo()
        Me.ItemPicture_Speichern21 = New ItemPicture_MideVo()
        Me.ItemPicture_Speichern22 = New ItemPicture_MideVo()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.cmbEinzel_oder_Gruppe = New ItemCombobox_MideVo()
        Me.Item9 = New Renvaren.Controls.DetailView.Item()
        Me.cmbNeupunkt_Art = New ItemCombobox_MideVo()
        Me.Item11 = New Renvaren.Controls.DetailView.Item()
        Me.cmdPNR_alt = New ItemLink_MideVo()
        Me.txtPNR_alt = New ItemTextBox_MideVo()
        Me.Item10 = New Renvaren.Controls.DetailView.Item()
        Me.cmdPNR_neu = New ItemLink_MideVo()
        Me.txtPNR_neu = New ItemTextBox_MideVo()
        Me.Item12 = New Renvaren.Controls.DetailView.Item()
        Me.txtNeupunkt_SY = New ItemTextBox_MideVo()
        Me.txtNeupunkt_ABM = New ItemNumeric_MideVo()
        Me.Item13 = New Renvaren.Controls.DetailView.Item()
        Me.txtNeupunkt_GST = New ItemNumeric_MideVo()
        Me.txtNeupunkt_DES = New ItemNumeric_MideVo()
        Me.Item14 = New Renvaren.Controls.DetailView.Item()
        Me.txtNeupunkt_KST = New ItemNumeric_MideVo()
        Me.cmbNeupunkt_OA = New ItemCombobox_MideVo()
        Me.ItemPageBreak3 = New ItemPageBreak_MideVo()
        Me.itmAnzahlPunkte1 = New Renvaren.Controls.DetailView.Item()
        Me.itmAnzahlPunkte2 = New Renvaren.Controls.DetailView.Item()
        CType(Me.cmdRechtsNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLinksNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLöschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHinzu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Grid_Paßpunkte
        '
        Me.Grid_Paßpunkte.ColumnHeaderHeight = 18
        Me.Grid_Paßpunkte.Columns.Add(Me.colNr)
        Me.Grid_Paßpunkte.Columns.Add(Me.colPNR_alt)
        Me.Grid_Paßpunkte.Columns.Add(Me.colPNR_neu)
        Me.Grid_Paßpunkte.Columns.Add(Me.colAktiv)
        Me.Grid_Paßpunkte.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Grid_Paßpunkte.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Grid_Paßpunkte.HeaderVistaStyle = True
        Me.Grid_Paßpunkte.Location = New System.Drawing.Point(3, 65)
        Me.Grid_Paßpunkte.Name = "Grid_Paßpunkte"
        Me.Grid_Paßpunkte.SelectionVistaStyle = True
        Me.Grid_Paßpunkte.Size = New System.Drawing.Size(39, 115)
        Me.Grid_Paßpunkte.Styles.Add(Me.StylePNR)
        Me.Grid_Paßpunkte.Styles.Add(Me.StyleTitel)
        Me.Grid_Paßpunkte.Styles.Add(Me.StyleNr)
        Me.Grid_Paßpunkte.Styles.Add(Me.StylePNR_Neupunkt)
        Me.Grid_Paßpunkte.TabIndex = 1
        '
        'colNr
        '
        Me.colNr.AlternatingStyle = "StyleNr"
        Me.colNr.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.DisplayedCells
        Me.colNr.HeaderStyle = "StyleTitel"
        Me.colNr.HeaderText = "Nr"
        Me.colNr.MinimumWidth = 26
        Me.colNr.Name = "colNr"
        Me.colNr.SelectionStyle = "StyleNr"
        Me.colNr.Style = "StyleNr"
        Me.colNr.Width = 26
        '
        'colPNR_alt
        '
        Me.colPNR_alt.AlternatingStyle = "StylePNR"
        Me.colPNR_alt.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
        Me.colPNR_alt.CellEdit = Renvaren.Controls.SmartGrid.CellEditType.Text
        Me.colPNR_alt.CustomizeCells = True
        Me.colPNR_alt.EditMode = Renvaren.Controls.SmartGrid.EditMode.Batch
        Me.colPNR_alt.FillWeight = 50.0!
        Me.colPNR_alt.HeaderStyle = "StyleTitel"
        Me.colPNR_alt.HeaderText = "PNR (Ursprung)"
        Me.colPNR_alt.MinimumWidth = 100
        Me.colPNR_alt.Name = "colPNR_alt"
        Me.colPNR_alt.SelectionStyle = "StylePNR"
        Me.colPNR_alt.Style = "StylePNR"
        Me.colPNR_alt.Width = 100
        '
        'colPNR_neu
        '
        Me.colPNR_neu.AlternatingStyle = "StylePNR"
        Me.colPNR_neu.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
        Me.colPNR_neu.CellEdit = Renvaren.Controls.SmartGrid.CellEditType.Text
        Me.colPNR_neu.CustomizeCells = True
        Me.colPNR_neu.EditMode = Renvaren.Controls.SmartGrid.EditMode.Batch
        Me.colPNR_neu.FillWeight = 50.0!
        Me.colPNR_neu.HeaderStyle = "StyleTitel"
        Me.colPNR_neu.HeaderText = "PNR (Ziel)"
        Me.colPNR_neu.MinimumWidth = 100
        Me.colPNR_neu.Name = "colPNR_neu"
        Me.colPNR_neu.SelectionStyle = "StylePNR"
        Me.colPNR_neu.Style = "StylePNR"
        Me.colPNR_neu.Width = 100
        '
        'colAktiv
        '
        Me.colAktiv.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        Me.colAktiv.AlternatingStyle = "StyleNr"
        Me.colAktiv.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Header
        Me.colAktiv.CellEdit = Renvaren.Controls.SmartGrid.CellEditType.[Select]
        Me.colAktiv.EditMode = Renvaren.Controls.SmartGrid.EditMode.[Single]
        Me.colAktiv.HeaderStyle = "StyleTitel"
        Me.colAktiv.HeaderText = "aktiv"
        Me.colAktiv.MinimumWidth = 42
        Me.colAktiv.Name = "colAktiv"
        Me.colAktiv.SelectionStyle = "StyleNr"
        Me.colAktiv.Style = "StyleNr"
        Me.colAktiv.Width = 42
        '
        'StylePNR
        '
        Me.StylePNR.AutoTransparent = True
        Me.StylePNR.DisabledColor = System.Drawing.Color.Silver
        Me.StylePNR.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.StylePNR.Name = "StylePNR"
        Me.StylePNR.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'StyleTitel
        '
        Me.StyleTitel.AutoTransparent = True
        Me.StyleTitel.DisabledColor = System.Drawing.Color.Silver
        Me.StyleTitel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StyleTitel.Name = "StyleTitel"
        Me.StyleTitel.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'StyleNr
        '
        Me.StyleNr.AutoTransparent = True
        Me.StyleNr.DisabledColor = System.Drawing.Color.Silver
        Me.StyleNr.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.StyleNr.Name = "StyleNr"
        Me.StyleNr.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        '
        'StylePNR_Neupunkt
        '
        Me.StylePNR_Neupunkt.AutoTransparent = True
        Me.StylePNR_Neupunkt.DisabledColor = System.Drawing.Color.Silver
        Me.StylePNR_Neupunkt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.StylePNR_Neupunkt.ForeColor = System.Drawing.Color.Red
        Me.StylePNR_Neupunkt.Name = "StylePNR_Neupunkt"
        Me.StylePNR_Neupunkt.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'Grid_Ergebnisse
        '
        Me.Grid_Ergebnisse.ColumnHeaderHeight = 18
        Me.Grid_Ergebnisse.Columns.Add(Me.colPNR)
        Me.Grid_Ergebnisse.Columns.Add(Me.ColDS)
        Me.Grid_Ergebnisse.Columns.Add(Me.ColDS1)
        Me.Grid_Ergebnisse.Columns.Add(Me.ColR)
        Me.Grid_Ergebnisse.Columns.Add(Me.ColDZ)
        Me.Grid_Ergebnisse.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Grid_Ergebnisse.FullRowSelect = True
        Me.Grid_Ergebnisse.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Grid_Ergebnisse.HeaderVistaStyle = True
        Me.Grid_Ergebnisse.Location = New System.Drawing.Point(48, 82)
        Me.Grid_Ergebnisse.Name = "Grid_Ergebnisse"
        Me.Grid_Ergebnisse.RowHeight = 12
        Me.Grid_Ergebnisse.SelectionVistaStyle = True
        Me.Grid_Ergebnisse.Size = New System.Drawing.Size(28, 98)
        Me.Grid_Ergebnisse.Styles.Add(Me.StyleTitelE)
        Me.Grid_Ergebnisse.Styles.Add(Me.StyleNormalE)
        Me.Grid_Ergebnisse.TabIndex = 2
        Me.Grid_Ergebnisse.Visible = False
        '
        'colPNR
        '
        Me.colPNR.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        Me.colPNR.AlternatingStyle = "StyleNormalE"
        Me.colPNR.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
        Me.colPNR.HeaderStyle = "StyleTitelE"
        Me.colPNR.HeaderText = "PNR (Ursprung)"
        Me.colPNR.Name = "colPNR"
        Me.colPNR.SelectionStyle = "StyleNormalE"
        Me.colPNR.Style = "StyleNormalE"
        Me.colPNR.Width = 5
        '
        'ColDS
        '
        Me.ColDS.AlternatingStyle = "StyleNormalE"
        Me.ColDS.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.DisplayedCellsAndHeader
        Me.ColDS.HeaderStyle = "StyleTitelE"
        Me.ColDS.HeaderText = "ΔS"
        Me.ColDS.MinimumWidth = 65
        Me.ColDS.Name = "ColDS"
        Me.ColDS.SelectionStyle = "StyleNormalE"
        Me.ColDS.Style = "StyleNormalE"
        Me.ColDS.Width = 65
        '
        'ColDS1
        '
        Me.ColDS1.AlternatingStyle = "StyleNormalE"
        Me.ColDS1.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.DisplayedCellsAndHeader
        Me.ColDS1.HeaderStyle = "StyleTitelE"
        Me.ColDS1.HeaderText = "ΔS1"
        Me.ColDS1.MinimumWidth = 65
        Me.ColDS1.Name = "ColDS1"
        Me.ColDS1.SelectionStyle = "StyleNormalE"
        Me.ColDS1.Style = "StyleNormalE"
        Me.ColDS1.Width = 65
        '
        'ColR
        '
        Me.ColR.AlternatingStyle = "StyleNormalE"
        Me.ColR.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.DisplayedCellsAndHeader
        Me.ColR.HeaderStyle = "StyleTitelE"
        Me.ColR.HeaderText = "r"
        Me.ColR.MinimumWidth = 16
        Me.ColR.Name = "ColR"
        Me.ColR.SelectionStyle = "StyleNormalE"
        Me.ColR.Style = "StyleNormalE"
        Me.ColR.Width = 16
        '
        'ColDZ
        '
        Me.ColDZ.AlternatingStyle = "StyleNormalE"
        Me.ColDZ.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Header
        Me.ColDZ.HeaderStyle = "StyleTitelE"
        Me.ColDZ.HeaderText = "ΔZ"
        Me.ColDZ.MinimumWidth = 0
        Me.ColDZ.Name = "ColDZ"
        Me.ColDZ.SelectionStyle = "StyleNormalE"
        Me.ColDZ.Style = "StyleNormalE"
        Me.ColDZ.Width = 0
        '
        'StyleTitelE
        '
        Me.StyleTitelE.AutoTransparent = True
        Me.StyleTitelE.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StyleTitelE.Name = "StyleTitelE"
        '
        'StyleNormalE
        '
        Me.StyleNormalE.AutoTransparent = True
        Me.StyleNormalE.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.StyleNormalE.Name = "StyleNormalE"
        '
        'cmdRechtsNeu
        '
        Me.cmdRechtsNeu.BackColor = System.Drawing.Color.Silver
        Me.cmdRechtsNeu.BorderColor = System.Drawing.Color.Black
        Me.cmdRechtsNeu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdRechtsNeu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdRechtsNeu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdRechtsNeu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Bottom)
        Me.cmdRechtsNeu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Right)
        Me.cmdRechtsNeu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Bottom)
        Me.cmdRechtsNeu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Weiter
        Me.cmdRechtsNeu.ImageDefault = CType(resources.GetObject("cmdRechtsNeu.ImageDefault"), System.Drawing.Image)
        Me.cmdRechtsNeu.ImageVgaDefault = CType(resources.GetObject("cmdRechtsNeu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdRechtsNeu.Location = New System.Drawing.Point(103, 182)
        Me.cmdRechtsNeu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdRechtsNeu.Name = "cmdRechtsNeu"
        Me.cmdRechtsNeu.Rechtsklick_möglich = False
        Me.cmdRechtsNeu.Size = New System.Drawing.Size(36, 24)
        Me.cmdRechtsNeu.StretchImage = True
        Me.cmdRechtsNeu.TabIndex = 55
        Me.cmdRechtsNeu.Visible = False
        Me.cmdRechtsNeu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdLinksNeu
        '
        Me.cmdLinksNeu.BackColor = System.Drawing.Color.Silver
        Me.cmdLinksNeu.BorderColor = System.Drawing.Color.Black
        Me.cmdLinksNeu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdLinksNeu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLinksNeu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLinksNeu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Bottom)
        Me.cmdLinksNeu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Right)
        Me.cmdLinksNeu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Bottom)
        Me.cmdLinksNeu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Zurück
        Me.cmdLinksNeu.ImageDefault = CType(resources.GetObject("cmdLinksNeu.ImageDefault"), System.Drawing.Image)
        Me.cmdLinksNeu.ImageVgaDefault = CType(resources.GetObject("cmdLinksNeu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLinksNeu.Location = New System.Drawing.Point(37, 182)
        Me.cmdLinksNeu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLinksNeu.Name = "cmdLinksNeu"
        Me.cmdLinksNeu.Rechtsklick_möglich = False
        Me.cmdLinksNeu.Size = New System.Drawing.Size(36, 24)
        Me.cmdLinksNeu.StretchImage = True
        Me.cmdLinksNeu.TabIndex = 54
        Me.cmdLinksNeu.Visible = False
        Me.cmdLinksNeu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdLöschen
        '
        Me.cmdLöschen.BackColor = System.Drawing.Color.Silver
        Me.cmdLöschen.BorderColor = System.Drawing.Color.Black
        Me.cmdLöschen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdLöschen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLöschen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLöschen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Bottom)
        Me.cmdLöschen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Right)
        Me.cmdLöschen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Bottom)
        Me.cmdLöschen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
        Me.cmdLöschen.ImageDefault = CType(resources.GetObject("cmdLöschen.ImageDefault"), System.Drawing.Image)
        Me.cmdLöschen.ImageVgaDefault = CType(resources.GetObject("cmdLöschen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLöschen.Location = New System.Drawing.Point(235, 182)
        Me.cmdLöschen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLöschen.Name = "cmdLöschen"
        Me.cmdLöschen.Rechtsklick_möglich = False
        Me.cmdLöschen.Size = New System.Drawing.Size(36, 24)
        Me.cmdLöschen.StretchImage = True
        Me.cmdLöschen.TabIndex = 57
        Me.cmdLöschen.Visible = False
        Me.cmdLöschen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdHinzu
        '
        Me.cmdHinzu.BackColor = System.Drawing.Color.Silver
        Me.cmdHinzu.BorderColor = System.Drawing.Color.Black
        Me.cmdHinzu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdHinzu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdHinzu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdHinzu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Bottom)
        Me.cmdHinzu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Right)
        Me.cmdHinzu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Bottom)
        Me.cmdHinzu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdHinzu.ImageDefault = CType(resources.GetObject("cmdHinzu.ImageDefault"), System.Drawing.Image)
        Me.cmdHinzu.ImageVgaDefault = CType(resources.GetObject("cmdHinzu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdHinzu.Location = New System.Drawing.Point(169, 182)
        Me.cmdHinzu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdHinzu.Name = "cmdHinzu"
        Me.cmdHinzu.Rechtsklick_möglich = False
        Me.cmdHinzu.Size = New System.Drawing.Size(36, 24)
        Me.cmdHinzu.StretchImage = True
        Me.cmdHinzu.TabIndex = 56
        Me.cmdHinzu.Visible = False
        Me.cmdHinzu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BackColor = System.Drawing.SystemColors.Window
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.LightGray, Renvaren.Controls.DetailView.FillDirection.Top)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.HeaderTitelB)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern1)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern2)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.HeaderEingabePaßpunkte)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.cmbLST_alt)
        Me.DetailView1.Items.Add(Me.itmLST_neu)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.itmTrennerPaßpunktTrafo)
        Me.DetailView1.Items.Add(Me.cmdSeiteWechseln)
        Me.DetailView1.Items.Add(Me.ItemPageBreak1)
        Me.DetailView1.Items.Add(Me.HeaderTitel2)
        Me.DetailView1.Items.Add(Me.HeaderTitel2B)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern11)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern12)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.itmAnzahlPP)
        Me.DetailView1.Items.Add(Me.itmMaxDH)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.cmbMaßstab)
        Me.DetailView1.Items.Add(Me.itmStandpunkthöhe)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.cmbRestklaffenVerteilen)
        Me.DetailView1.Items.Add(Me.itmVerdrehung)
        Me.DetailView1.Items.Add(Me.itm_DS_Trenner)
        Me.DetailView1.Items.Add(Me.itmStrecke)
        Me.DetailView1.Items.Add(Me.itm_DS_Trenner_2)
        Me.DetailView1.Items.Add(Me.itmDS)
        Me.DetailView1.Items.Add(Me.itmDS_erlaubt)
        Me.DetailView1.Items.Add(Me.itmFüller_Seite2)
        Me.DetailView1.Items.Add(Me.cmdTrafoSpeichern)
        Me.DetailView1.Items.Add(Me.cmdStreckendifferenz)
        Me.DetailView1.Items.Add(Me.cmdGrafik)
        Me.DetailView1.Items.Add(Me.cmdMivimextion)
        Me.DetailView1.Items.Add(Me.ItemPageBreak2)
        Me.DetailView1.Items.Add(Me.HeaderTitel3)
        Me.DetailView1.Items.Add(Me.cmdTitel3B)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern21)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern22)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.cmbEinzel_oder_Gruppe)
        Me.DetailView1.Items.Add(Me.Item9)
        Me.DetailView1.Items.Add(Me.cmbNeupunkt_Art)
        Me.DetailView1.Items.Add(Me.Item11)
        Me.DetailView1.Items.Add(Me.cmdPNR_alt)
        Me.DetailView1.Items.Add(Me.txtPNR_alt)
        Me.DetailView1.Items.Add(Me.itmAnzahlPunkte1)
        Me.DetailView1.Items.Add(Me.Item10)
        Me.DetailView1.Items.Add(Me.cmdPNR_neu)
        Me.DetailView1.Items.Add(Me.txtPNR_neu)
        Me.DetailView1.Items.Add(Me.itmAnzahlPunkte2)
        Me.DetailView1.Items.Add(Me.Item12)
        Me.DetailView1.Items.Add(Me.txtNeupunkt_SY)
        Me.DetailView1.Items.Add(Me.txtNeupunkt_ABM)
        Me.DetailView1.Items.Add(Me.Item13)
        Me.DetailView1.Items.Add(Me.txtNeupunkt_GST)
        Me.DetailView1.Items.Add(Me.txtNeupunkt_DES)
        Me.DetailView1.Items.Add(Me.Item14)
        Me.DetailView1.Items.Add(Me.txtNeupunkt_KST)
        Me.DetailView1.Items.Add(Me.cmbNeupunkt_OA)
        Me.DetailView1.Items.Add(Me.ItemPageBreak3)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagerHeight = 28
        Me.DetailView1.PagesNoPrefix = False
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.Pager
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'HeaderTitel
        '
        Me.HeaderTitel.Enabled = False
        Me.HeaderTitel.Height = 0
        Me.HeaderTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel.Label = "       Helmert-Trafo"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        '
        'HeaderTitelB
        '
        Me.HeaderTitelB.Enabled = False
        Me.HeaderTitelB.Height = 0
        Me.HeaderTitelB.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitelB.ItemWidth = 90
        Me.HeaderTitelB.Label = "Paßpunkte"
        Me.HeaderTitelB.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitelB.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderTitelB.Name = "HeaderTitelB"
        Me.HeaderTitelB.NewLine = False
        Me.HeaderTitelB.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        '
        'ItemPicture_Speichern1
        '
        Me.ItemPicture_Speichern1.AutoTransparent = True
        Me.ItemPicture_Speichern1.Enabled = False
        Me.ItemPicture_Speichern1.freie_Positionierung = True
        Me.ItemPicture_Speichern1.Height = 0
        Me.ItemPicture_Speichern1.Image = CType(resources.GetObject("ItemPicture_Speichern1.Image"), System.Drawing.Bitmap)
        Me.ItemPicture_Speichern1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPicture_Speichern1.ItemWidth = 0
        Me.ItemPicture_Speichern1.LabelWidth = 0
        Me.ItemPicture_Speichern1.Name = "ItemPicture_Speichern1"
        Me.ItemPicture_Speichern1.NewLine = False
        Me.ItemPicture_Speichern1.Stretch_Image = True
        Me.ItemPicture_Speichern1.XY_Position_auf_Detailview = New System.Drawing.Rectangle(0, 0, 16, 16)
        '
        'ItemPicture_Speichern2
        '
        Me.ItemPicture_Speichern2.AutoTransparent = True
        Me.ItemPicture_Speichern2.Enabled = False
        Me.ItemPicture_Speichern2.freie_Positionierung = True
        Me.ItemPicture_Speichern2.Height = 0
        Me.ItemPicture_Speichern2.Image = CType(resources.GetObject("ItemPicture_Speichern2.Image"), System.Drawing.Bitmap)
        Me.ItemPicture_Speichern2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPicture_Speichern2.ItemWidth = 0
        Me.ItemPicture_Speichern2.LabelWidth = 0
        Me.ItemPicture_Speichern2.Name = "ItemPicture_Speichern2"
        Me.ItemPicture_Speichern2.NewLine = False
        Me.ItemPicture_Speichern2.Stretch_Image = True
        Me.ItemPicture_Speichern2.XY_Position_auf_Detailview = New System.Drawing.Rectangle(18, 0, 16, 16)
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 2
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'HeaderEingabePaßpunkte
        '
        Me.HeaderEingabePaßpunkte.Enabled = False
        Me.HeaderEingabePaßpunkte.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderEingabePaßpunkte.Label = "Eingabe der Paßpunkte:"
        Me.HeaderEingabePaßpunkte.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderEingabePaßpunkte.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.HeaderEingabePaßpunkte.LabelWidth = 300
        Me.HeaderEingabePaßpunkte.Name = "HeaderEingabePaßpunkte"
        Me.HeaderEingabePaßpunkte.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 2
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'cmbLST_alt
        '
        Me.cmbLST_alt.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbLST_alt.Height = 19
        Me.cmbLST_alt.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbLST_alt.ItemWidth = 165
        Me.cmbLST_alt.Label = "von LST (Urspr.):"
        Me.cmbLST_alt.LabelDrawShortcuts = True
        Me.cmbLST_alt.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmbLST_alt.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmbLST_alt.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmbLST_alt.LabelWidth = 95
        Me.cmbLST_alt.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbLST_alt.Name = "cmbLST_alt"
        Me.cmbLST_alt.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'itmLST_neu
        '
        Me.itmLST_neu.Enabled = False
        Me.itmLST_neu.Height = 19
        Me.itmLST_neu.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmLST_neu.Label = "nach LST (Ziel):"
        Me.itmLST_neu.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmLST_neu.LabelWidth = 95
        Me.itmLST_neu.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmLST_neu.Name = "itmLST_neu"
        Me.itmLST_neu.NewLine = False
        Me.itmLST_neu.Text = "177"
        Me.itmLST_neu.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item3
        '
        Me.Item3.Height = 132
        Me.Item3.Name = "Item3"
        '
        'itmTrennerPaßpunktTrafo
        '
        Me.itmTrennerPaßpunktTrafo.Enabled = False
        Me.itmTrennerPaßpunktTrafo.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmTrennerPaßpunktTrafo.Name = "itmTrennerPaßpunktTrafo"
        Me.itmTrennerPaßpunktTrafo.Visible = False
        '
        'cmdSeiteWechseln
        '
        Me.cmdSeiteWechseln.ButtonLike = True
        Me.cmdSeiteWechseln.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdSeiteWechseln.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdSeiteWechseln.Height = 21
        Me.cmdSeiteWechseln.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdSeiteWechseln.LabelDrawShortcuts = True
        Me.cmdSeiteWechseln.LabelHeight = 0
        Me.cmdSeiteWechseln.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdSeiteWechseln.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdSeiteWechseln.Name = "cmdSeiteWechseln"
        Me.cmdSeiteWechseln.Rechtsklick_möglich = False
        Me.cmdSeiteWechseln.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        Me.cmdSeiteWechseln.Text = "&zur Ergebnisseite wechseln"
        Me.cmdSeiteWechseln.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdSeiteWechseln.TextDrawShortcuts = True
        Me.cmdSeiteWechseln.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSeiteWechseln.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdSeiteWechseln.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'ItemPageBreak1
        '
        Me.ItemPageBreak1.Name = "ItemPageBreak1"
        Me.ItemPageBreak1.Text = "    &Paßpunkte"
        Me.ItemPageBreak1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderTitel2
        '
        Me.HeaderTitel2.Enabled = False
        Me.HeaderTitel2.Height = 0
        Me.HeaderTitel2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel2.Label = "       Helmert-Trafo"
        Me.HeaderTitel2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderTitel2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderTitel2.Name = "HeaderTitel2"
        Me.HeaderTitel2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        '
        'HeaderTitel2B
        '
        Me.HeaderTitel2B.Enabled = False
        Me.HeaderTitel2B.Height = 0
        Me.HeaderTitel2B.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel2B.ItemWidth = 90
        Me.HeaderTitel2B.Label = "Ergebnisse"
        Me.HeaderTitel2B.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel2B.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderTitel2B.Name = "HeaderTitel2B"
        Me.HeaderTitel2B.NewLine = False
        Me.HeaderTitel2B.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        '
        'ItemPicture_Speichern11
        '
        Me.ItemPicture_Speichern11.AutoTransparent = True
        Me.ItemPicture_Speichern11.Enabled = False
        Me.ItemPicture_Speichern11.freie_Positionierung = True
        Me.ItemPicture_Speichern11.Height = 0
        Me.ItemPicture_Speichern11.Image = CType(resources.GetObject("ItemPicture_Speichern11.Image"), System.Drawing.Bitmap)
        Me.ItemPicture_Speichern11.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPicture_Speichern11.ItemWidth = 0
        Me.ItemPicture_Speichern11.LabelWidth = 0
        Me.ItemPicture_Speichern11.Name = "ItemPicture_Speichern11"
        Me.ItemPicture_Speichern11.NewLine = False
        Me.ItemPicture_Speichern11.Stretch_Image = True
        Me.ItemPicture_Speichern11.XY_Position_auf_Detailview = New System.Drawing.Rectangle(0, 0, 16, 16)
        '
        'ItemPicture_Speichern12
        '
        Me.ItemPicture_Speichern12.AutoTransparent = True
        Me.ItemPicture_Speichern12.Enabled = False
        Me.ItemPicture_Speichern12.freie_Positionierung = True
        Me.ItemPicture_Speichern12.Height = 0
        Me.ItemPicture_Speichern12.Image = CType(resources.GetObject("ItemPicture_Speichern12.Image"), System.Drawing.Bitmap)
        Me.ItemPicture_Speichern12.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPicture_Speichern12.ItemWidth = 0
        Me.ItemPicture_Speichern12.LabelWidth = 0
        Me.ItemPicture_Speichern12.Name = "ItemPicture_Speichern12"
        Me.ItemPicture_Speichern12.NewLine = False
        Me.ItemPicture_Speichern12.Stretch_Image = True
        Me.ItemPicture_Speichern12.XY_Position_auf_Detailview = New System.Drawing.Rectangle(18, 0, 16, 16)
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 2
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'itmAnzahlPP
        '
        Me.itmAnzahlPP.Enabled = False
        Me.itmAnzahlPP.Height = 19
        Me.itmAnzahlPP.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmAnzahlPP.ItemWidth = 170
        Me.itmAnzahlPP.Label = "Anzahl PP:"
        Me.itmAnzahlPP.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.itmAnzahlPP.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmAnzahlPP.LabelWidth = 75
        Me.itmAnzahlPP.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmAnzahlPP.Name = "itmAnzahlPP"
        Me.itmAnzahlPP.Text = "999"
        Me.itmAnzahlPP.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'itmMaxDH
        '
        Me.itmMaxDH.Enabled = False
        Me.itmMaxDH.Height = 19
        Me.itmMaxDH.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmMaxDH.Label = "max. ΔZM:"
        Me.itmMaxDH.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmMaxDH.LabelWidth = 72
        Me.itmMaxDH.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmMaxDH.Name = "itmMaxDH"
        Me.itmMaxDH.NewLine = False
        Me.itmMaxDH.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 1
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'cmbMaßstab
        '
        Me.cmbMaßstab.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbMaßstab.Height = 19
        Me.cmbMaßstab.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbMaßstab.ItemWidth = 170
        Me.cmbMaßstab.Label = "&Maßstab:"
        Me.cmbMaßstab.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbMaßstab.LabelDrawShortcuts = True
        Me.cmbMaßstab.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbMaßstab.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbMaßstab.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbMaßstab.LabelWidth = 75
        Me.cmbMaßstab.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbMaßstab.Name = "cmbMaßstab"
        Me.cmbMaßstab.SelectedIndex = 0
        Me.cmbMaßstab.StringData = New String() {"1,00000"}
        Me.cmbMaßstab.Text = "1,00000"
        Me.cmbMaßstab.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'itmStandpunkthöhe
        '
        Me.itmStandpunkthöhe.Enabled = False
        Me.itmStandpunkthöhe.Height = 19
        Me.itmStandpunkthöhe.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmStandpunkthöhe.Label = "StPktHöhe:"
        Me.itmStandpunkthöhe.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmStandpunkthöhe.LabelWidth = 72
        Me.itmStandpunkthöhe.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmStandpunkthöhe.Name = "itmStandpunkthöhe"
        Me.itmStandpunkthöhe.NewLine = False
        Me.itmStandpunkthöhe.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.itmStandpunkthöhe.Visible = False
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 2
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        '
        'cmbRestklaffenVerteilen
        '
        Me.cmbRestklaffenVerteilen.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbRestklaffenVerteilen.Height = 19
        Me.cmbRestklaffenVerteilen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbRestklaffenVerteilen.ItemWidth = 170
        Me.cmbRestklaffenVerteilen.Label = "&Restklaffen:"
        Me.cmbRestklaffenVerteilen.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbRestklaffenVerteilen.LabelDrawShortcuts = True
        Me.cmbRestklaffenVerteilen.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbRestklaffenVerteilen.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbRestklaffenVerteilen.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbRestklaffenVerteilen.LabelWidth = 75
        Me.cmbRestklaffenVerteilen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbRestklaffenVerteilen.Name = "cmbRestklaffenVerteilen"
        Me.cmbRestklaffenVerteilen.SelectedIndex = 0
        Me.cmbRestklaffenVerteilen.StringData = New String() {"verteilen", "nicht ver."}
        Me.cmbRestklaffenVerteilen.Text = "verteilen"
        Me.cmbRestklaffenVerteilen.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'itmVerdrehung
        '
        Me.itmVerdrehung.Enabled = False
        Me.itmVerdrehung.Height = 19
        Me.itmVerdrehung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmVerdrehung.Label = "Verdr.:"
        Me.itmVerdrehung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmVerdrehung.LabelWidth = 72
        Me.itmVerdrehung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmVerdrehung.Name = "itmVerdrehung"
        Me.itmVerdrehung.NewLine = False
        Me.itmVerdrehung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'itm_DS_Trenner
        '
        Me.itm_DS_Trenner.Enabled = False
        Me.itm_DS_Trenner.Height = 4
        Me.itm_DS_Trenner.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itm_DS_Trenner.Name = "itm_DS_Trenner"
        Me.itm_DS_Trenner.Visible = False
        '
        'itmStrecke
        '
        Me.itmStrecke.Enabled = False
        Me.itmStrecke.Height = 19
        Me.itmStrecke.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmStrecke.Label = "Strecke:"
        Me.itmStrecke.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.itmStrecke.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmStrecke.LabelWidth = 80
        Me.itmStrecke.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmStrecke.Name = "itmStrecke"
        Me.itmStrecke.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.itmStrecke.Visible = False
        '
        'itm_DS_Trenner_2
        '
        Me.itm_DS_Trenner_2.Enabled = False
        Me.itm_DS_Trenner_2.Height = 4
        Me.itm_DS_Trenner_2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itm_DS_Trenner_2.Name = "itm_DS_Trenner_2"
        Me.itm_DS_Trenner_2.Visible = False
        '
        'itmDS
        '
        Me.itmDS.Enabled = False
        Me.itmDS.Height = 19
        Me.itmDS.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmDS.ItemWidth = 180
        Me.itmDS.Label = "ΔS:"
        Me.itmDS.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.itmDS.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmDS.LabelWidth = 80
        Me.itmDS.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmDS.Name = "itmDS"
        Me.itmDS.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.itmDS.Visible = False
        '
        'itmDS_erlaubt
        '
        Me.itmDS_erlaubt.Enabled = False
        Me.itmDS_erlaubt.Height = 19
        Me.itmDS_erlaubt.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmDS_erlaubt.Label = "ΔS (erl):"
        Me.itmDS_erlaubt.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.itmDS_erlaubt.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmDS_erlaubt.LabelWidth = 60
        Me.itmDS_erlaubt.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmDS_erlaubt.Name = "itmDS_erlaubt"
        Me.itmDS_erlaubt.NewLine = False
        Me.itmDS_erlaubt.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.itmDS_erlaubt.Visible = False
        '
        'itmFüller_Seite2
        '
        Me.itmFüller_Seite2.Enabled = False
        Me.itmFüller_Seite2.Height = 109
        Me.itmFüller_Seite2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmFüller_Seite2.Name = "itmFüller_Seite2"
        '
        'cmdTrafoSpeichern
        '
        Me.cmdTrafoSpeichern.ButtonLike = True
        Me.cmdTrafoSpeichern.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdTrafoSpeichern.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdTrafoSpeichern.Height = 21
        Me.cmdTrafoSpeichern.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdTrafoSpeichern.Label = " "
        Me.cmdTrafoSpeichern.LabelDrawShortcuts = True
        Me.cmdTrafoSpeichern.LabelHeight = 0
        Me.cmdTrafoSpeichern.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdTrafoSpeichern.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdTrafoSpeichern.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdTrafoSpeichern.Name = "cmdTrafoSpeichern"
        Me.cmdTrafoSpeichern.Rechtsklick_möglich = False
        Me.cmdTrafoSpeichern.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        Me.cmdTrafoSpeichern.Text = "&Speichern"
        Me.cmdTrafoSpeichern.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdTrafoSpeichern.TextDrawShortcuts = True
        Me.cmdTrafoSpeichern.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdTrafoSpeichern.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdTrafoSpeichern.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'cmdStreckendifferenz
        '
        Me.cmdStreckendifferenz.ButtonLike = True
        Me.cmdStreckendifferenz.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdStreckendifferenz.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdStreckendifferenz.Height = 21
        Me.cmdStreckendifferenz.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdStreckendifferenz.Label = " "
        Me.cmdStreckendifferenz.LabelDrawShortcuts = True
        Me.cmdStreckendifferenz.LabelHeight = 0
        Me.cmdStreckendifferenz.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdStreckendifferenz.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdStreckendifferenz.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdStreckendifferenz.Name = "cmdStreckendifferenz"
        Me.cmdStreckendifferenz.NewLine = False
        Me.cmdStreckendifferenz.Rechtsklick_möglich = False
        Me.cmdStreckendifferenz.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        Me.cmdStreckendifferenz.Text = "Str. &Diff."
        Me.cmdStreckendifferenz.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdStreckendifferenz.TextDrawShortcuts = True
        Me.cmdStreckendifferenz.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdStreckendifferenz.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdStreckendifferenz.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'cmdGrafik
        '
        Me.cmdGrafik.ButtonLike = True
        Me.cmdGrafik.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdGrafik.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdGrafik.Height = 21
        Me.cmdGrafik.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdGrafik.LabelDrawShortcuts = True
        Me.cmdGrafik.LabelHeight = 0
        Me.cmdGrafik.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdGrafik.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdGrafik.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdGrafik.Name = "cmdGrafik"
        Me.cmdGrafik.NewLine = False
        Me.cmdGrafik.Rechtsklick_möglich = False
        Me.cmdGrafik.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        Me.cmdGrafik.Text = "&Grafik"
        Me.cmdGrafik.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdGrafik.TextDrawShortcuts = True
        Me.cmdGrafik.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdGrafik.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdGrafik.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'cmdMivimextion
        '
        Me.cmdMivimextion.ButtonLike = True
        Me.cmdMivimextion.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdMivimextion.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdMivimextion.Height = 21
        Me.cmdMivimextion.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdMivimextion.Label = " "
        Me.cmdMivimextion.LabelDrawShortcuts = True
        Me.cmdMivimextion.LabelHeight = 0
        Me.cmdMivimextion.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdMivimextion.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdMivimextion.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdMivimextion.Name = "cmdMivimextion"
        Me.cmdMivimextion.NewLine = False
        Me.cmdMivimextion.Rechtsklick_möglich = False
        Me.cmdMivimextion.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        Me.cmdMivimextion.Text = "&Trafo"
        Me.cmdMivimextion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdMivimextion.TextDrawShortcuts = True
        Me.cmdMivimextion.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdMivimextion.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdMivimextion.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'ItemPageBreak2
        '
        Me.ItemPageBreak2.Name = "ItemPageBreak2"
        Me.ItemPageBreak2.Text = "    &Ergebnisse"
        Me.ItemPageBreak2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderTitel3
        '
        Me.HeaderTitel3.Enabled = False
        Me.HeaderTitel3.Height = 0
        Me.HeaderTitel3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel3.Label = "       Helmert-Trafo"
        Me.HeaderTitel3.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderTitel3.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel3.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel3.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderTitel3.Name = "HeaderTitel3"
        Me.HeaderTitel3.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        '
        'cmdTitel3B
        '
        Me.cmdTitel3B.ButtonLike = True
        Me.cmdTitel3B.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdTitel3B.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(159, Byte), Integer)), System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(109, Byte), Integer)), 50, 50, Renvaren.Drawing.FillDirection.Vertically)
        Me.cmdTitel3B.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdTitel3B.ItemWidth = 125
        Me.cmdTitel3B.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.cmdTitel3B.LabelDrawShortcuts = True
        Me.cmdTitel3B.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdTitel3B.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdTitel3B.LabelWidth = 0
        Me.cmdTitel3B.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdTitel3B.Name = "cmdTitel3B"
        Me.cmdTitel3B.NewLine = False
        Me.cmdTitel3B.Rechtsklick_möglich = False
        Me.cmdTitel3B.Text = "Pos. 123 von 999"
        Me.cmdTitel3B.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdTitel3B.TextDrawShortcuts = True
        Me.cmdTitel3B.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdTitel3B.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdTitel3B.TextShortcutForeColor = System.Drawing.Color.White
        '
        'ItemPicture_Speichern21
        '
        Me.ItemPicture_Speichern21.AutoTransparent = True
        Me.ItemPicture_Speichern21.Enabled = False
        Me.ItemPicture_Speichern21.freie_Positionierung = True
        Me.ItemPicture_Speichern21.Height = 0
        Me.ItemPicture_Speichern21.Image = CType(resources.GetObject("ItemPicture_Speichern21.Image"), System.Drawing.Bitmap)
        Me.ItemPicture_Speichern21.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPicture_Speichern21.ItemWidth = 0
        Me.ItemPicture_Speichern21.LabelWidth = 0
        Me.ItemPicture_Speichern21.Name = "ItemPicture_Speichern21"
        Me.ItemPicture_Speichern21.NewLine = False
        Me.ItemPicture_Speichern21.Stretch_Image = True
        Me.ItemPicture_Speichern21.XY_Position_auf_Detailview = New System.Drawing.Rectangle(0, 0, 16, 16)
        '
        'ItemPicture_Speichern22
        '
        Me.ItemPicture_Speichern22.AutoTransparent = True
        Me.ItemPicture_Speichern22.Enabled = False
        Me.ItemPicture_Speichern22.freie_Positionierung = True
        Me.ItemPicture_Speichern22.Height = 0
        Me.ItemPicture_Speichern22.Image = CType(resources.GetObject("ItemPicture_Speichern22.Image"), System.Drawing.Bitmap)
        Me.ItemPicture_Speichern22.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPicture_Speichern22.ItemWidth = 0
        Me.ItemPicture_Speichern22.LabelWidth = 0
        Me.ItemPicture_Speichern22.Name = "ItemPicture_Speichern22"
        Me.ItemPicture_Speichern22.NewLine = False
        Me.ItemPicture_Speichern22.Stretch_Image = True
        Me.ItemPicture_Speichern22.XY_Position_auf_Detailview = New System.Drawing.Rectangle(18, 0, 16, 16)
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 4
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.Name = "Item8"
        '
        'cmbEinzel_oder_Gruppe
        '
        Me.cmbEinzel_oder_Gruppe.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbEinzel_oder_Gruppe.Height = 18
        Me.cmbEinzel_oder_Gruppe.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbEinzel_oder_Gruppe.Label = "Mivimextionsart:"
        Me.cmbEinzel_oder_Gruppe.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbEinzel_oder_Gruppe.LabelDrawShortcuts = True
        Me.cmbEinzel_oder_Gruppe.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbEinzel_oder_Gruppe.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmbEinzel_oder_Gruppe.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmbEinzel_oder_Gruppe.LabelWidth = 130
        Me.cmbEinzel_oder_Gruppe.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbEinzel_oder_Gruppe.Name = "cmbEinzel_oder_Gruppe"
        Me.cmbEinzel_oder_Gruppe.SelectedIndex = 0
        Me.cmbEinzel_oder_Gruppe.StringData = New String() {"Einzelpunkt", "Punktgruppe"}
        Me.cmbEinzel_oder_Gruppe.Text = "Einzelpunkt"
        Me.cmbEinzel_oder_Gruppe.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item9
        '
        Me.Item9.Enabled = False
        Me.Item9.Height = 8
        Me.Item9.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item9.Name = "Item9"
        '
        'cmbNeupunkt_Art
        '
        Me.cmbNeupunkt_Art.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbNeupunkt_Art.Height = 18
        Me.cmbNeupunkt_Art.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbNeupunkt_Art.ItemWidth = 220
        Me.cmbNeupunkt_Art.Label = "Punkt&Code:"
        Me.cmbNeupunkt_Art.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbNeupunkt_Art.LabelDrawShortcuts = True
        Me.cmbNeupunkt_Art.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbNeupunkt_Art.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbNeupunkt_Art.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbNeupunkt_Art.LabelWidth = 80
        Me.cmbNeupunkt_Art.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbNeupunkt_Art.Name = "cmbNeupunkt_Art"
        Me.cmbNeupunkt_Art.SelectedIndex = 0
        Me.cmbNeupunkt_Art.StringData = New String() {"Neubestimmung", "Ignorieren"}
        Me.cmbNeupunkt_Art.Text = "Neubestimmung"
        Me.cmbNeupunkt_Art.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item11
        '
        Me.Item11.Enabled = False
        Me.Item11.Height = 4
        Me.Item11.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item11.Name = "Item11"
        '
        'cmdPNR_alt
        '
        Me.cmdPNR_alt.ButtonLike = True
        Me.cmdPNR_alt.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdPNR_alt.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdPNR_alt.Height = 20
        Me.cmdPNR_alt.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdPNR_alt.ItemWidth = 90
        Me.cmdPNR_alt.LabelDrawShortcuts = True
        Me.cmdPNR_alt.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_alt.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdPNR_alt.LabelWidth = 0
        Me.cmdPNR_alt.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdPNR_alt.Name = "cmdPNR_alt"
        Me.cmdPNR_alt.Rechtsklick_möglich = False
        Me.cmdPNR_alt.Text = "PNR alt"
        Me.cmdPNR_alt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPNR_alt.TextDrawShortcuts = True
        Me.cmdPNR_alt.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPNR_alt.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_alt.TextShortcutForeColor = System.Drawing.Color.White
        '
        'txtPNR_alt
        '
        Me.txtPNR_alt.Beschreibung_OnScreen_Tastatur = "PNR alt:"
        Me.txtPNR_alt.Height = 19
        Me.txtPNR_alt.ist_PNR_Feld = True
        Me.txtPNR_alt.ItemWidth = 135
        Me.txtPNR_alt.Label = "-"
        Me.txtPNR_alt.LabelDrawShortcuts = True
        Me.txtPNR_alt.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_alt.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_alt.LabelWidth = 0
        Me.txtPNR_alt.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtPNR_alt.MaxLength = 18
        Me.txtPNR_alt.Name = "txtPNR_alt"
        Me.txtPNR_alt.NewLine = False
        Me.txtPNR_alt.PNR_AltNeu_Einfärbung = True
        Me.txtPNR_alt.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Input
        Me.txtPNR_alt.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item10
        '
        Me.Item10.Enabled = False
        Me.Item10.Height = 4
        Me.Item10.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item10.Name = "Item10"
        '
        'cmdPNR_neu
        '
        Me.cmdPNR_neu.ButtonLike = True
        Me.cmdPNR_neu.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdPNR_neu.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontally)
        Me.cmdPNR_neu.Height = 20
        Me.cmdPNR_neu.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdPNR_neu.ItemWidth = 90
        Me.cmdPNR_neu.LabelDrawShortcuts = True
        Me.cmdPNR_neu.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_neu.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdPNR_neu.LabelWidth = 0
        Me.cmdPNR_neu.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdPNR_neu.Name = "cmdPNR_neu"
        Me.cmdPNR_neu.Rechtsklick_möglich = False
        Me.cmdPNR_neu.Text = "PNR neu"
        Me.cmdPNR_neu.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPNR_neu.TextDrawShortcuts = True
        Me.cmdPNR_neu.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPNR_neu.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_neu.TextShortcutForeColor = System.Drawing.Color.White
        '
        'txtPNR_neu
        '
        Me.txtPNR_neu.Beschreibung_OnScreen_Tastatur = "PNR neu:"
        Me.txtPNR_neu.Height = 19
        Me.txtPNR_neu.ist_PNR_Feld = True
        Me.txtPNR_neu.ItemWidth = 135
        Me.txtPNR_neu.Label = "-"
        Me.txtPNR_neu.LabelDrawShortcuts = True
        Me.txtPNR_neu.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_neu.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_neu.LabelWidth = 0
        Me.txtPNR_neu.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtPNR_neu.MaxLength = 18
        Me.txtPNR_neu.Name = "txtPNR_neu"
        Me.txtPNR_neu.NewLine = False
        Me.txtPNR_neu.PNR_AltNeu_Einfärbung = True
        Me.txtPNR_neu.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Input
        Me.txtPNR_neu.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item12
        '
        Me.Item12.Enabled = False
        Me.Item12.Height = 2
        Me.Item12.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item12.Name = "Item12"
        '
        'txtNeupunkt_SY
        '
        Me.txtNeupunkt_SY.Beschreibung_OnScreen_Tastatur = "SY:"
        Me.txtNeupunkt_SY.Height = 19
        Me.txtNeupunkt_SY.ist_PNR_Feld = False
        Me.txtNeupunkt_SY.ItemWidth = 130
        Me.txtNeupunkt_SY.Label = "S&Y:"
        Me.txtNeupunkt_SY.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNeupunkt_SY.LabelDrawShortcuts = True
        Me.txtNeupunkt_SY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtNeupunkt_SY.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtNeupunkt_SY.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtNeupunkt_SY.LabelWidth = 60
        Me.txtNeupunkt_SY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtNeupunkt_SY.MaxLength = 8
        Me.txtNeupunkt_SY.Name = "txtNeupunkt_SY"
        Me.txtNeupunkt_SY.PNR_AltNeu_Einfärbung = False
        Me.txtNeupunkt_SY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtNeupunkt_ABM
        '
        Me.txtNeupunkt_ABM.AllowNoneValue = True
        Me.txtNeupunkt_ABM.Beschreibung_OnScreen_Tastatur = "ABM:"
        Me.txtNeupunkt_ABM.Height = 19
        Me.txtNeupunkt_ABM.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtNeupunkt_ABM.ItemWidth = 130
        Me.txtNeupunkt_ABM.Label = "AB&M:"
        Me.txtNeupunkt_ABM.LabelDrawShortcuts = True
        Me.txtNeupunkt_ABM.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtNeupunkt_ABM.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtNeupunkt_ABM.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtNeupunkt_ABM.LabelWidth = 60
        Me.txtNeupunkt_ABM.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtNeupunkt_ABM.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtNeupunkt_ABM.Name = "txtNeupunkt_ABM"
        Me.txtNeupunkt_ABM.NewLine = False
        Me.txtNeupunkt_ABM.NoneText = ""
        Me.txtNeupunkt_ABM.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtNeupunkt_ABM.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'Item13
        '
        Me.Item13.Enabled = False
        Me.Item13.Height = 2
        Me.Item13.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item13.Name = "Item13"
        '
        'txtNeupunkt_GST
        '
        Me.txtNeupunkt_GST.AllowNoneValue = True
        Me.txtNeupunkt_GST.Beschreibung_OnScreen_Tastatur = "GST:"
        Me.txtNeupunkt_GST.Height = 19
        Me.txtNeupunkt_GST.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtNeupunkt_GST.ItemWidth = 130
        Me.txtNeupunkt_GST.Label = "GS&T:"
        Me.txtNeupunkt_GST.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNeupunkt_GST.LabelDrawShortcuts = True
        Me.txtNeupunkt_GST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtNeupunkt_GST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtNeupunkt_GST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtNeupunkt_GST.LabelWidth = 60
        Me.txtNeupunkt_GST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtNeupunkt_GST.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtNeupunkt_GST.Name = "txtNeupunkt_GST"
        Me.txtNeupunkt_GST.NoneText = ""
        Me.txtNeupunkt_GST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtNeupunkt_GST.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'txtNeupunkt_DES
        '
        Me.txtNeupunkt_DES.AllowNoneValue = True
        Me.txtNeupunkt_DES.Beschreibung_OnScreen_Tastatur = "DES:"
        Me.txtNeupunkt_DES.Height = 19
        Me.txtNeupunkt_DES.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtNeupunkt_DES.ItemWidth = 130
        Me.txtNeupunkt_DES.Label = "&DES:"
        Me.txtNeupunkt_DES.LabelDrawShortcuts = True
        Me.txtNeupunkt_DES.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtNeupunkt_DES.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtNeupunkt_DES.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtNeupunkt_DES.LabelWidth = 60
        Me.txtNeupunkt_DES.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtNeupunkt_DES.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtNeupunkt_DES.Name = "txtNeupunkt_DES"
        Me.txtNeupunkt_DES.NewLine = False
        Me.txtNeupunkt_DES.NoneText = ""
        Me.txtNeupunkt_DES.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtNeupunkt_DES.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'Item14
        '
        Me.Item14.Enabled = False
        Me.Item14.Height = 2
        Me.Item14.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item14.Name = "Item14"
        '
        'txtNeupunkt_KST
        '
        Me.txtNeupunkt_KST.AllowNoneValue = True
        Me.txtNeupunkt_KST.Beschreibung_OnScreen_Tastatur = "KST:"
        Me.txtNeupunkt_KST.Height = 19
        Me.txtNeupunkt_KST.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtNeupunkt_KST.ItemWidth = 130
        Me.txtNeupunkt_KST.Label = "&KST:"
        Me.txtNeupunkt_KST.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNeupunkt_KST.LabelDrawShortcuts = True
        Me.txtNeupunkt_KST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtNeupunkt_KST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtNeupunkt_KST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtNeupunkt_KST.LabelWidth = 60
        Me.txtNeupunkt_KST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtNeupunkt_KST.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtNeupunkt_KST.Name = "txtNeupunkt_KST"
        Me.txtNeupunkt_KST.NoneText = ""
        Me.txtNeupunkt_KST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtNeupunkt_KST.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'cmbNeupunkt_OA
        '
        Me.cmbNeupunkt_OA.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbNeupunkt_OA.Height = 19
        Me.cmbNeupunkt_OA.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbNeupunkt_OA.Label = "O&A:"
        Me.cmbNeupunkt_OA.LabelDrawShortcuts = True
        Me.cmbNeupunkt_OA.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbNeupunkt_OA.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbNeupunkt_OA.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbNeupunkt_OA.LabelWidth = 60
        Me.cmbNeupunkt_OA.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbNeupunkt_OA.Name = "cmbNeupunkt_OA"
        Me.cmbNeupunkt_OA.NewLine = False
        Me.cmbNeupunkt_OA.StringData = New String() {"", "LageFP", "GrenzPkt", "SicherPkt", "SonstVP", "BesGebP", "BesBWP", "BesTopP"}
        Me.cmbNeupunkt_OA.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPageBreak3
        '
        Me.ItemPageBreak3.Name = "ItemPageBreak3"
        Me.ItemPageBreak3.Text = "    &Mivimextion"
        Me.ItemPageBreak3.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'itmAnzahlPunkte1
        '
        Me.itmAnzahlPunkte1.Enabled = False
        Me.itmAnzahlPunkte1.Height = 19
        Me.itmAnzahlPunkte1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmAnzahlPunkte1.LabelHeight = 0
        Me.itmAnzahlPunkte1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmAnzahlPunkte1.Name = "itmAnzahlPunkte1"
        Me.itmAnzahlPunkte1.NewLine = False
        Me.itmAnzahlPunkte1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        Me.itmAnzahlPunkte1.Text = "9999 Punkte"
        Me.itmAnzahlPunkte1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmAnzahlPunkte1.Visible = False
        '
        'itmAnzahlPunkte2
        '
        Me.itmAnzahlPunkte2.Enabled = False
        Me.itmAnzahlPunkte2.Height = 19
        Me.itmAnzahlPunkte2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmAnzahlPunkte2.LabelHeight = 0
        Me.itmAnzahlPunkte2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmAnzahlPunkte2.Name = "itmAnzahlPunkte2"
        Me.itmAnzahlPunkte2.NewLine = False
        Me.itmAnzahlPunkte2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        Me.itmAnzahlPunkte2.Text = "gefunden"
        Me.itmAnzahlPunkte2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmAnzahlPunkte2.Visible = False
        '
        'frmMivimextion
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdRechtsNeu)
        Me.Controls.Add(Me.cmdLinksNeu)
        Me.Controls.Add(Me.cmdLöschen)
        Me.Controls.Add(Me.cmdHinzu)
        Me.Controls.Add(Me.Grid_Ergebnisse)
        Me.Controls.Add(Me.Grid_Paßpunkte)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMivimextion"
        Me.Text = "frmMivimextion"
        CType(Me.cmdRechtsNeu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLinksNeu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLöschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHinzu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
