Partial Class frmOrthogonale_Kleinpunkte
  Inherits MideVo_Controls.Form

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrthogonale_Kleinpunkte))
    Me.cmdLinksNeu = New MideVo_Controls.ImageButton_MideVo()
    Me.cmdRechtsNeu = New MideVo_Controls.ImageButton_MideVo()
    Me.cmdHinzu = New MideVo_Controls.ImageButton_MideVo()
    Me.cmdLöschen = New MideVo_Controls.ImageButton_MideVo()
    Me.Item2 = New Renvaren.Controls.DetailView.Item()
    Me.Item3 = New Renvaren.Controls.DetailView.Item()
    Me.Item4 = New Renvaren.Controls.DetailView.Item()
    Me.cmdAbsteckung_Abbrechen = New MideVo_Controls.ImageButton_MideVo()
    Me.cmdAbsteckung_Übernehmen = New MideVo_Controls.ImageButton_MideVo()
    Me.DetailView1 = New DetailView_MideVo()
    Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
    Me.HeaderTitel2 = New Renvaren.Controls.DetailView.Item()
    Me.ItemPicture_Speichern1 = New ItemPicture_MideVo()
    Me.ItemPicture_Speichern2 = New ItemPicture_MideVo()
    Me.Item40 = New Renvaren.Controls.DetailView.Item()
    Me.cmdPNR_A = New ItemLink_MideVo()
    Me.txtPNR_A = New ItemTextBox_MideVo()
    Me.ItemA_XY = New Renvaren.Controls.DetailView.Item()
    Me.HeaderAPkt_Y = New Renvaren.Controls.DetailView.Item()
    Me.HeaderAPkt_X = New Renvaren.Controls.DetailView.Item()
    Me.Item1 = New Renvaren.Controls.DetailView.Item()
    Me.cmdPNR_E = New ItemLink_MideVo()
    Me.txtPNR_E = New ItemTextBox_MideVo()
    Me.ItemE_XY = New Renvaren.Controls.DetailView.Item()
    Me.HeaderEPkt_Y = New Renvaren.Controls.DetailView.Item()
    Me.HeaderEPkt_X = New Renvaren.Controls.DetailView.Item()
    Me.Item8 = New Renvaren.Controls.DetailView.Item()
    Me.txtMass_A = New ItemNumeric_MideVo()
    Me.txtMass_A_seitl = New ItemNumeric_MideVo()
    Me.Item38 = New Renvaren.Controls.DetailView.Item()
    Me.txtMass_E = New ItemNumeric_MideVo()
    Me.txtMass_E_seitl = New ItemNumeric_MideVo()
    Me.Item37 = New Renvaren.Controls.DetailView.Item()
    Me.HeaderGerEM = New Renvaren.Controls.DetailView.Item()
    Me.HeaderdSErl = New Renvaren.Controls.DetailView.Item()
    Me.Item39 = New Renvaren.Controls.DetailView.Item()
    Me.Item15 = New Renvaren.Controls.DetailView.Item()
    Me.HeaderdSIst = New Renvaren.Controls.DetailView.Item()
    Me.Item18 = New Renvaren.Controls.DetailView.Item()
    Me.cmdNeupunktseite = New ItemLink_MideVo()
    Me.Page1 = New ItemPageBreak_MideVo()
    Me.HeaderNeupunkte = New Renvaren.Controls.DetailView.Item()
    Me.cmdNeupunktposition = New ItemLink_MideVo()
    Me.ItemPicture_Speichern11 = New ItemPicture_MideVo()
    Me.ItemPicture_Speichern12 = New ItemPicture_MideVo()
    Me.Item41 = New Renvaren.Controls.DetailView.Item()
    Me.cmbNeupunktArt_Dummy = New ItemCombobox_MideVo()
    Me.cmbNeupunktArt = New ItemCombobox_MideVo()
    Me.Item6 = New Renvaren.Controls.DetailView.Item()
    Me.txtLinie = New ItemNumeric_MideVo()
    Me.txtLinie_seitl = New ItemNumeric_MideVo()
    Me.Item9 = New Renvaren.Controls.DetailView.Item()
    Me.Item47 = New Renvaren.Controls.DetailView.Item()
    Me.txtY = New Renvaren.Controls.DetailView.Item()
    Me.txtX = New Renvaren.Controls.DetailView.Item()
    Me.txtZ = New Renvaren.Controls.DetailView.Item()
    Me.Item42 = New Renvaren.Controls.DetailView.Item()
    Me.cmdPNR_N = New ItemLink_MideVo()
    Me.txtPNR_N = New ItemTextBox_MideVo()
    Me.Item5 = New Renvaren.Controls.DetailView.Item()
    Me.txtSY = New ItemTextBox_MideVo()
    Me.Item46 = New Renvaren.Controls.DetailView.Item()
    Me.txtABM = New ItemNumeric_MideVo()
    Me.Item10 = New Renvaren.Controls.DetailView.Item()
    Me.txtGST = New ItemNumeric_MideVo()
    Me.txtDES = New ItemNumeric_MideVo()
    Me.Item7 = New Renvaren.Controls.DetailView.Item()
    Me.txtKST = New ItemNumeric_MideVo()
    Me.cmbOA = New ItemCombobox_MideVo()
    Me.Page2 = New ItemPageBreak_MideVo()
    Me.HeaderAbsteckung = New Renvaren.Controls.DetailView.Item()
    Me.HeaderAbsteckung2 = New Renvaren.Controls.DetailView.Item()
    Me.ItemPicture_Speichern21 = New ItemPicture_MideVo()
    Me.ItemPicture_Speichern22 = New ItemPicture_MideVo()
    Me.Item11 = New Renvaren.Controls.DetailView.Item()
    Me.cmdPNR_Absteckung = New ItemLink_MideVo()
    Me.txtPNR_Absteckung = New ItemTextBox_MideVo()
    Me.ItmAbsteckung_nicht_vorhanden = New Renvaren.Controls.DetailView.Item()
    Me.Item12 = New Renvaren.Controls.DetailView.Item()
    Me.txtLinie_Absteckung = New Renvaren.Controls.DetailView.Item()
    Me.txtLinie_seitl_Absteckung = New Renvaren.Controls.DetailView.Item()
    Me.Item13 = New Renvaren.Controls.DetailView.Item()
    Me.Item14 = New Renvaren.Controls.DetailView.Item()
    Me.txtY_Absteckung = New Renvaren.Controls.DetailView.Item()
    Me.txtX_Absteckung = New Renvaren.Controls.DetailView.Item()
    Me.Item16 = New Renvaren.Controls.DetailView.Item()
    Me.txtSY_Absteckung = New Renvaren.Controls.DetailView.Item()
    Me.txtABM_Absteckung = New Renvaren.Controls.DetailView.Item()
    Me.Item17 = New Renvaren.Controls.DetailView.Item()
    Me.txtGST_Absteckung = New Renvaren.Controls.DetailView.Item()
    Me.txtDES_Absteckung = New Renvaren.Controls.DetailView.Item()
    Me.Item19 = New Renvaren.Controls.DetailView.Item()
    Me.txtKST_Absteckung = New Renvaren.Controls.DetailView.Item()
    Me.txtOA_Absteckung = New Renvaren.Controls.DetailView.Item()
    Me.ItemPageBreak_MideVo1 = New ItemPageBreak_MideVo()
    Me.txtMittelung_PNR = New ItemTextBox_MideVo()
    Me.txtMittelung_DY = New ItemTextBox_MideVo()
    Me.txtMittelung_DX = New ItemTextBox_MideVo()
    Me.txtMittelung_DZ = New ItemTextBox_MideVo()
    Me.cmbMittel_Auswahl = New ItemCombobox_MideVo()
    CType(Me.cmdLinksNeu, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmdRechtsNeu, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmdHinzu, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmdLöschen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmdAbsteckung_Abbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmdAbsteckung_Übernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'cmdLinksNeu
    '
    Me.cmdLinksNeu.BackColor = System.Drawing.Color.Silver
    Me.cmdLinksNeu.BorderColor = System.Drawing.Color.Black
    Me.cmdLinksNeu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
    Me.cmdLinksNeu.FocusedBackColor = System.Drawing.Color.Orange
    Me.cmdLinksNeu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.cmdLinksNeu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdLinksNeu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
    Me.cmdLinksNeu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdLinksNeu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Zurück
    Me.cmdLinksNeu.ImageDefault = CType(resources.GetObject("cmdLinksNeu.ImageDefault"), System.Drawing.Image)
    Me.cmdLinksNeu.ImageVgaDefault = CType(resources.GetObject("cmdLinksNeu.ImageVgaDefault"), System.Drawing.Image)
    Me.cmdLinksNeu.Location = New System.Drawing.Point(37, 180)
    Me.cmdLinksNeu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
    Me.cmdLinksNeu.Name = "cmdLinksNeu"
    Me.cmdLinksNeu.Rechtsklick_möglich = False
    Me.cmdLinksNeu.Size = New System.Drawing.Size(36, 24)
    Me.cmdLinksNeu.StretchImage = True
    Me.cmdLinksNeu.TabIndex = 50
    Me.cmdLinksNeu.Visible = False
    Me.cmdLinksNeu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
    '
    'cmdRechtsNeu
    '
    Me.cmdRechtsNeu.BackColor = System.Drawing.Color.Silver
    Me.cmdRechtsNeu.BorderColor = System.Drawing.Color.Black
    Me.cmdRechtsNeu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
    Me.cmdRechtsNeu.FocusedBackColor = System.Drawing.Color.Orange
    Me.cmdRechtsNeu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.cmdRechtsNeu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdRechtsNeu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
    Me.cmdRechtsNeu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdRechtsNeu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Weiter
    Me.cmdRechtsNeu.ImageDefault = CType(resources.GetObject("cmdRechtsNeu.ImageDefault"), System.Drawing.Image)
    Me.cmdRechtsNeu.ImageVgaDefault = CType(resources.GetObject("cmdRechtsNeu.ImageVgaDefault"), System.Drawing.Image)
    Me.cmdRechtsNeu.Location = New System.Drawing.Point(103, 180)
    Me.cmdRechtsNeu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
    Me.cmdRechtsNeu.Name = "cmdRechtsNeu"
    Me.cmdRechtsNeu.Rechtsklick_möglich = False
    Me.cmdRechtsNeu.Size = New System.Drawing.Size(36, 24)
    Me.cmdRechtsNeu.StretchImage = True
    Me.cmdRechtsNeu.TabIndex = 51
    Me.cmdRechtsNeu.Visible = False
    Me.cmdRechtsNeu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
    '
    'cmdHinzu
    '
    Me.cmdHinzu.BackColor = System.Drawing.Color.Silver
    Me.cmdHinzu.BorderColor = System.Drawing.Color.Black
    Me.cmdHinzu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
    Me.cmdHinzu.FocusedBackColor = System.Drawing.Color.Orange
    Me.cmdHinzu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.cmdHinzu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdHinzu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
    Me.cmdHinzu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdHinzu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
    Me.cmdHinzu.ImageDefault = CType(resources.GetObject("cmdHinzu.ImageDefault"), System.Drawing.Image)
    Me.cmdHinzu.ImageVgaDefault = CType(resources.GetObject("cmdHinzu.ImageVgaDefault"), System.Drawing.Image)
    Me.cmdHinzu.Location = New System.Drawing.Point(169, 180)
    Me.cmdHinzu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
    Me.cmdHinzu.Name = "cmdHinzu"
    Me.cmdHinzu.Rechtsklick_möglich = False
    Me.cmdHinzu.Size = New System.Drawing.Size(36, 24)
    Me.cmdHinzu.StretchImage = True
    Me.cmdHinzu.TabIndex = 52
    Me.cmdHinzu.Visible = False
    Me.cmdHinzu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
    '
    'cmdLöschen
    '
    Me.cmdLöschen.BackColor = System.Drawing.Color.Silver
    Me.cmdLöschen.BorderColor = System.Drawing.Color.Black
    Me.cmdLöschen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
    Me.cmdLöschen.FocusedBackColor = System.Drawing.Color.Orange
    Me.cmdLöschen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.cmdLöschen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdLöschen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
    Me.cmdLöschen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdLöschen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
    Me.cmdLöschen.ImageDefault = CType(resources.GetObject("cmdLöschen.ImageDefault"), System.Drawing.Image)
    Me.cmdLöschen.ImageVgaDefault = CType(resources.GetObject("cmdLöschen.ImageVgaDefault"), System.Drawing.Image)
    Me.cmdLöschen.Location = New System.Drawing.Point(235, 180)
    Me.cmdLöschen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
    Me.cmdLöschen.Name = "cmdLöschen"
    Me.cmdLöschen.Rechtsklick_möglich = False
    Me.cmdLöschen.Size = New System.Drawing.Size(36, 24)
    Me.cmdLöschen.StretchImage = True
    Me.cmdLöschen.TabIndex = 53
    Me.cmdLöschen.Visible = False
    Me.cmdLöschen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
    '
    'Item2
    '
    Me.Item2.Enabled = False
    Me.Item2.Height = 0
    Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item2.Label = "Mittelungsabfrage"
    Me.Item2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
    Me.Item2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
    Me.Item2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.Item2.Name = "Item2"
    Me.Item2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
    '
    'Item3
    '
    Me.Item3.Enabled = False
    Me.Item3.Height = 8
    Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item3.Name = "Item3"
    '
    'Item4
    '
    Me.Item4.Enabled = False
    Me.Item4.Height = 8
    Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item4.Name = "Item4"
    '
    'cmdAbsteckung_Abbrechen
    '
    Me.cmdAbsteckung_Abbrechen.BackColor = System.Drawing.Color.Silver
    Me.cmdAbsteckung_Abbrechen.BorderColor = System.Drawing.Color.Black
    Me.cmdAbsteckung_Abbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
    Me.cmdAbsteckung_Abbrechen.FocusedBackColor = System.Drawing.Color.Orange
    Me.cmdAbsteckung_Abbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.cmdAbsteckung_Abbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdAbsteckung_Abbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
    Me.cmdAbsteckung_Abbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdAbsteckung_Abbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
    Me.cmdAbsteckung_Abbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
    Me.cmdAbsteckung_Abbrechen.ImageDefault = CType(resources.GetObject("cmdAbsteckung_Abbrechen.ImageDefault"), System.Drawing.Image)
    Me.cmdAbsteckung_Abbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbsteckung_Abbrechen.ImageVgaDefault"), System.Drawing.Image)
    Me.cmdAbsteckung_Abbrechen.Location = New System.Drawing.Point(224, 176)
    Me.cmdAbsteckung_Abbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
    Me.cmdAbsteckung_Abbrechen.Name = "cmdAbsteckung_Abbrechen"
    Me.cmdAbsteckung_Abbrechen.Rechtsklick_möglich = False
    Me.cmdAbsteckung_Abbrechen.Size = New System.Drawing.Size(93, 28)
    Me.cmdAbsteckung_Abbrechen.TabIndex = 75
    Me.cmdAbsteckung_Abbrechen.Text = "Abbrechen"
    Me.cmdAbsteckung_Abbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
    Me.cmdAbsteckung_Abbrechen.Visible = False
    Me.cmdAbsteckung_Abbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
    '
    'cmdAbsteckung_Übernehmen
    '
    Me.cmdAbsteckung_Übernehmen.BackColor = System.Drawing.Color.Silver
    Me.cmdAbsteckung_Übernehmen.BorderColor = System.Drawing.Color.Black
    Me.cmdAbsteckung_Übernehmen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
    Me.cmdAbsteckung_Übernehmen.FocusedBackColor = System.Drawing.Color.Orange
    Me.cmdAbsteckung_Übernehmen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.cmdAbsteckung_Übernehmen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdAbsteckung_Übernehmen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
    Me.cmdAbsteckung_Übernehmen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdAbsteckung_Übernehmen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
    Me.cmdAbsteckung_Übernehmen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
    Me.cmdAbsteckung_Übernehmen.ImageDefault = CType(resources.GetObject("cmdAbsteckung_Übernehmen.ImageDefault"), System.Drawing.Image)
    Me.cmdAbsteckung_Übernehmen.ImageVgaDefault = CType(resources.GetObject("cmdAbsteckung_Übernehmen.ImageVgaDefault"), System.Drawing.Image)
    Me.cmdAbsteckung_Übernehmen.Location = New System.Drawing.Point(125, 176)
    Me.cmdAbsteckung_Übernehmen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
    Me.cmdAbsteckung_Übernehmen.Name = "cmdAbsteckung_Übernehmen"
    Me.cmdAbsteckung_Übernehmen.Rechtsklick_möglich = False
    Me.cmdAbsteckung_Übernehmen.Size = New System.Drawing.Size(93, 28)
    Me.cmdAbsteckung_Übernehmen.TabIndex = 74
    Me.cmdAbsteckung_Übernehmen.Text = "OK"
    Me.cmdAbsteckung_Übernehmen.Visible = False
    Me.cmdAbsteckung_Übernehmen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
    '
    'DetailView1
    '
    Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
    Me.DetailView1.BackColor = System.Drawing.SystemColors.Window
    Me.DetailView1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
    Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DetailView1.EnableDesignTimeCustomItems = True
    Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.LightGray, Renvaren.Controls.DetailView.FillDirection.Horizontal)
    Me.DetailView1.GradientColor_erzwingen = False
    Me.DetailView1.Items.Add(Me.HeaderTitel)
    Me.DetailView1.Items.Add(Me.HeaderTitel2)
    Me.DetailView1.Items.Add(Me.ItemPicture_Speichern1)
    Me.DetailView1.Items.Add(Me.ItemPicture_Speichern2)
    Me.DetailView1.Items.Add(Me.Item40)
    Me.DetailView1.Items.Add(Me.cmdPNR_A)
    Me.DetailView1.Items.Add(Me.txtPNR_A)
    Me.DetailView1.Items.Add(Me.ItemA_XY)
    Me.DetailView1.Items.Add(Me.HeaderAPkt_Y)
    Me.DetailView1.Items.Add(Me.HeaderAPkt_X)
    Me.DetailView1.Items.Add(Me.Item1)
    Me.DetailView1.Items.Add(Me.cmdPNR_E)
    Me.DetailView1.Items.Add(Me.txtPNR_E)
    Me.DetailView1.Items.Add(Me.ItemE_XY)
    Me.DetailView1.Items.Add(Me.HeaderEPkt_Y)
    Me.DetailView1.Items.Add(Me.HeaderEPkt_X)
    Me.DetailView1.Items.Add(Me.Item8)
    Me.DetailView1.Items.Add(Me.txtMass_A)
    Me.DetailView1.Items.Add(Me.txtMass_A_seitl)
    Me.DetailView1.Items.Add(Me.Item38)
    Me.DetailView1.Items.Add(Me.txtMass_E)
    Me.DetailView1.Items.Add(Me.txtMass_E_seitl)
    Me.DetailView1.Items.Add(Me.Item37)
    Me.DetailView1.Items.Add(Me.HeaderGerEM)
    Me.DetailView1.Items.Add(Me.HeaderdSErl)
    Me.DetailView1.Items.Add(Me.Item39)
    Me.DetailView1.Items.Add(Me.Item15)
    Me.DetailView1.Items.Add(Me.HeaderdSIst)
    Me.DetailView1.Items.Add(Me.Item18)
    Me.DetailView1.Items.Add(Me.cmdNeupunktseite)
    Me.DetailView1.Items.Add(Me.Page1)
    Me.DetailView1.Items.Add(Me.HeaderNeupunkte)
    Me.DetailView1.Items.Add(Me.cmdNeupunktposition)
    Me.DetailView1.Items.Add(Me.ItemPicture_Speichern11)
    Me.DetailView1.Items.Add(Me.ItemPicture_Speichern12)
    Me.DetailView1.Items.Add(Me.Item41)
    Me.DetailView1.Items.Add(Me.cmbNeupunktArt_Dummy)
    Me.DetailView1.Items.Add(Me.cmbNeupunktArt)
    Me.DetailView1.Items.Add(Me.Item6)
    Me.DetailView1.Items.Add(Me.txtLinie)
    Me.DetailView1.Items.Add(Me.txtLinie_seitl)
    Me.DetailView1.Items.Add(Me.Item9)
    Me.DetailView1.Items.Add(Me.Item47)
    Me.DetailView1.Items.Add(Me.txtY)
    Me.DetailView1.Items.Add(Me.txtX)
    Me.DetailView1.Items.Add(Me.txtZ)
    Me.DetailView1.Items.Add(Me.Item42)
    Me.DetailView1.Items.Add(Me.cmdPNR_N)
    Me.DetailView1.Items.Add(Me.txtPNR_N)
    Me.DetailView1.Items.Add(Me.Item5)
    Me.DetailView1.Items.Add(Me.txtSY)
    Me.DetailView1.Items.Add(Me.Item46)
    Me.DetailView1.Items.Add(Me.txtABM)
    Me.DetailView1.Items.Add(Me.Item10)
    Me.DetailView1.Items.Add(Me.txtGST)
    Me.DetailView1.Items.Add(Me.txtDES)
    Me.DetailView1.Items.Add(Me.Item7)
    Me.DetailView1.Items.Add(Me.txtKST)
    Me.DetailView1.Items.Add(Me.cmbOA)
    Me.DetailView1.Items.Add(Me.Page2)
    Me.DetailView1.Items.Add(Me.HeaderAbsteckung)
    Me.DetailView1.Items.Add(Me.HeaderAbsteckung2)
    Me.DetailView1.Items.Add(Me.ItemPicture_Speichern21)
    Me.DetailView1.Items.Add(Me.ItemPicture_Speichern22)
    Me.DetailView1.Items.Add(Me.Item11)
    Me.DetailView1.Items.Add(Me.cmdPNR_Absteckung)
    Me.DetailView1.Items.Add(Me.txtPNR_Absteckung)
    Me.DetailView1.Items.Add(Me.ItmAbsteckung_nicht_vorhanden)
    Me.DetailView1.Items.Add(Me.Item12)
    Me.DetailView1.Items.Add(Me.txtLinie_Absteckung)
    Me.DetailView1.Items.Add(Me.txtLinie_seitl_Absteckung)
    Me.DetailView1.Items.Add(Me.Item13)
    Me.DetailView1.Items.Add(Me.Item14)
    Me.DetailView1.Items.Add(Me.txtY_Absteckung)
    Me.DetailView1.Items.Add(Me.txtX_Absteckung)
    Me.DetailView1.Items.Add(Me.Item16)
    Me.DetailView1.Items.Add(Me.txtSY_Absteckung)
    Me.DetailView1.Items.Add(Me.txtABM_Absteckung)
    Me.DetailView1.Items.Add(Me.Item17)
    Me.DetailView1.Items.Add(Me.txtGST_Absteckung)
    Me.DetailView1.Items.Add(Me.txtDES_Absteckung)
    Me.DetailView1.Items.Add(Me.Item19)
    Me.DetailView1.Items.Add(Me.txtKST_Absteckung)
    Me.DetailView1.Items.Add(Me.txtOA_Absteckung)
    Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo1)
    Me.DetailView1.LabelWidth = 49
    Me.DetailView1.Location = New System.Drawing.Point(0, 0)
    Me.DetailView1.Name = "DetailView1"
    Me.DetailView1.PagerHeight = 28
    Me.DetailView1.PagesNoPrefix = False
    Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.List
    Me.DetailView1.SeparatorWidth = 0
    Me.DetailView1.Size = New System.Drawing.Size(320, 240)
    Me.DetailView1.TabIndex = 0
    Me.DetailView1.UseClickVisualize = True
    Me.DetailView1.UseGradient = True
    '
    'HeaderTitel
    '
    Me.HeaderTitel.Enabled = False
    Me.HeaderTitel.Height = 0
    Me.HeaderTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderTitel.Label = "        orthogon. Kleinpunkte"
    Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
    Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.HeaderTitel.Name = "HeaderTitel"
    Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
    '
    'HeaderTitel2
    '
    Me.HeaderTitel2.Enabled = False
    Me.HeaderTitel2.Height = 0
    Me.HeaderTitel2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderTitel2.ItemWidth = 125
    Me.HeaderTitel2.Label = "Liniendefinition"
    Me.HeaderTitel2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
    Me.HeaderTitel2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.HeaderTitel2.Name = "HeaderTitel2"
    Me.HeaderTitel2.NewLine = False
    Me.HeaderTitel2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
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
    'Item40
    '
    Me.Item40.Enabled = False
    Me.Item40.Height = 4
    Me.Item40.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item40.Name = "Item40"
    '
    'cmdPNR_A
    '
    Me.cmdPNR_A.ButtonLike = True
    Me.cmdPNR_A.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdPNR_A.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdPNR_A.Height = 20
    Me.cmdPNR_A.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.cmdPNR_A.ItemWidth = 68
    Me.cmdPNR_A.LabelDrawShortcuts = True
    Me.cmdPNR_A.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
    Me.cmdPNR_A.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.cmdPNR_A.LabelShortcutForeColor = System.Drawing.Color.White
    Me.cmdPNR_A.LabelWidth = 0
    Me.cmdPNR_A.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmdPNR_A.Name = "cmdPNR_A"
    Me.cmdPNR_A.Rechtsklick_möglich = False
    Me.cmdPNR_A.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Button
    Me.cmdPNR_A.Text = "A.Pkt"
    Me.cmdPNR_A.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.cmdPNR_A.TextDrawShortcuts = True
    Me.cmdPNR_A.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
    Me.cmdPNR_A.TextShortcutBackColor = System.Drawing.Color.Black
    Me.cmdPNR_A.TextShortcutForeColor = System.Drawing.Color.White
    '
    'txtPNR_A
    '
    Me.txtPNR_A.Beschreibung_OnScreen_Tastatur = "PNR Anfangspunkt:"
    Me.txtPNR_A.Disto_unterstützt = False
    Me.txtPNR_A.Height = 19
    Me.txtPNR_A.ist_PNR_Feld = True
    Me.txtPNR_A.ItemWidth = 140
    Me.txtPNR_A.Label = "A.Pkt:"
    Me.txtPNR_A.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtPNR_A.LabelDrawShortcuts = True
    Me.txtPNR_A.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtPNR_A.LabelHeight = 0
    Me.txtPNR_A.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.txtPNR_A.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.txtPNR_A.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtPNR_A.MaxLength = 18
    Me.txtPNR_A.Name = "txtPNR_A"
    Me.txtPNR_A.NewLine = False
    Me.txtPNR_A.PNR_AltNeu_Einfärbung = True
    Me.txtPNR_A.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
    Me.txtPNR_A.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'ItemA_XY
    '
    Me.ItemA_XY.Enabled = False
    Me.ItemA_XY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.ItemA_XY.ItemWidth = 0
    Me.ItemA_XY.Name = "ItemA_XY"
    Me.ItemA_XY.NewLine = False
    Me.ItemA_XY.Visible = False
    '
    'HeaderAPkt_Y
    '
    Me.HeaderAPkt_Y.Enabled = False
    Me.HeaderAPkt_Y.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderAPkt_Y.Label = "3409005"
    Me.HeaderAPkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.HeaderAPkt_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.HeaderAPkt_Y.Name = "HeaderAPkt_Y"
    Me.HeaderAPkt_Y.NewLine = False
    Me.HeaderAPkt_Y.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    '
    'HeaderAPkt_X
    '
    Me.HeaderAPkt_X.Enabled = False
    Me.HeaderAPkt_X.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderAPkt_X.Label = "5725548"
    Me.HeaderAPkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.HeaderAPkt_X.LabelFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    Me.HeaderAPkt_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.HeaderAPkt_X.Name = "HeaderAPkt_X"
    Me.HeaderAPkt_X.NewLine = False
    Me.HeaderAPkt_X.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    '
    'Item1
    '
    Me.Item1.Enabled = False
    Me.Item1.Height = 8
    Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item1.Name = "Item1"
    '
    'cmdPNR_E
    '
    Me.cmdPNR_E.ButtonLike = True
    Me.cmdPNR_E.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdPNR_E.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdPNR_E.Height = 20
    Me.cmdPNR_E.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.cmdPNR_E.ItemWidth = 68
    Me.cmdPNR_E.LabelDrawShortcuts = True
    Me.cmdPNR_E.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
    Me.cmdPNR_E.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.cmdPNR_E.LabelShortcutForeColor = System.Drawing.Color.White
    Me.cmdPNR_E.LabelWidth = 0
    Me.cmdPNR_E.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmdPNR_E.Name = "cmdPNR_E"
    Me.cmdPNR_E.Rechtsklick_möglich = False
    Me.cmdPNR_E.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Button
    Me.cmdPNR_E.Text = "E.Pkt"
    Me.cmdPNR_E.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.cmdPNR_E.TextDrawShortcuts = True
    Me.cmdPNR_E.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
    Me.cmdPNR_E.TextShortcutBackColor = System.Drawing.Color.Black
    Me.cmdPNR_E.TextShortcutForeColor = System.Drawing.Color.White
    '
    'txtPNR_E
    '
    Me.txtPNR_E.Beschreibung_OnScreen_Tastatur = "PNR Endpunkt:"
    Me.txtPNR_E.Disto_unterstützt = False
    Me.txtPNR_E.Height = 19
    Me.txtPNR_E.ist_PNR_Feld = True
    Me.txtPNR_E.ItemWidth = 140
    Me.txtPNR_E.Label = "E.Pkt:"
    Me.txtPNR_E.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtPNR_E.LabelDrawShortcuts = True
    Me.txtPNR_E.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtPNR_E.LabelHeight = 0
    Me.txtPNR_E.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.txtPNR_E.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.txtPNR_E.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtPNR_E.MaxLength = 18
    Me.txtPNR_E.Name = "txtPNR_E"
    Me.txtPNR_E.NewLine = False
    Me.txtPNR_E.PNR_AltNeu_Einfärbung = True
    Me.txtPNR_E.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
    Me.txtPNR_E.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'ItemE_XY
    '
    Me.ItemE_XY.Enabled = False
    Me.ItemE_XY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.ItemE_XY.ItemWidth = 0
    Me.ItemE_XY.Name = "ItemE_XY"
    Me.ItemE_XY.NewLine = False
    Me.ItemE_XY.Visible = False
    '
    'HeaderEPkt_Y
    '
    Me.HeaderEPkt_Y.Enabled = False
    Me.HeaderEPkt_Y.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderEPkt_Y.Label = "3409005"
    Me.HeaderEPkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.HeaderEPkt_Y.LabelFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    Me.HeaderEPkt_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.HeaderEPkt_Y.Name = "HeaderEPkt_Y"
    Me.HeaderEPkt_Y.NewLine = False
    Me.HeaderEPkt_Y.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    '
    'HeaderEPkt_X
    '
    Me.HeaderEPkt_X.Enabled = False
    Me.HeaderEPkt_X.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderEPkt_X.Label = "5725548"
    Me.HeaderEPkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.HeaderEPkt_X.LabelFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    Me.HeaderEPkt_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.HeaderEPkt_X.Name = "HeaderEPkt_X"
    Me.HeaderEPkt_X.NewLine = False
    Me.HeaderEPkt_X.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    '
    'Item8
    '
    Me.Item8.Enabled = False
    Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item8.Name = "Item8"
    '
    'txtMass_A
    '
    Me.txtMass_A.Beschreibung_OnScreen_Tastatur = "AMass:"
    Me.txtMass_A.DecimalPlaces = 3
    Me.txtMass_A.DisplayFormat = "{0:0.###}"
    Me.txtMass_A.Disto_unterstützt = True
    Me.txtMass_A.Height = 19
    Me.txtMass_A.Increment = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtMass_A.ItemWidth = 170
    Me.txtMass_A.Label = "AMass:"
    Me.txtMass_A.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtMass_A.LabelDrawShortcuts = True
    Me.txtMass_A.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtMass_A.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.txtMass_A.LabelShortcutForeColor = System.Drawing.Color.White
    Me.txtMass_A.LabelWidth = 60
    Me.txtMass_A.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtMass_A.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
    Me.txtMass_A.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
    Me.txtMass_A.Name = "txtMass_A"
    Me.txtMass_A.NoneText = ""
    Me.txtMass_A.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtMass_A.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
    '
    'txtMass_A_seitl
    '
    Me.txtMass_A_seitl.Beschreibung_OnScreen_Tastatur = "AMass seitlich:"
    Me.txtMass_A_seitl.DecimalPlaces = 3
    Me.txtMass_A_seitl.DisplayFormat = "{0:0.###}"
    Me.txtMass_A_seitl.Disto_unterstützt = True
    Me.txtMass_A_seitl.Enabled = False
    Me.txtMass_A_seitl.Height = 19
    Me.txtMass_A_seitl.Increment = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtMass_A_seitl.Label = "seitl.:"
    Me.txtMass_A_seitl.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtMass_A_seitl.LabelDrawShortcuts = True
    Me.txtMass_A_seitl.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtMass_A_seitl.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.txtMass_A_seitl.LabelShortcutForeColor = System.Drawing.Color.White
    Me.txtMass_A_seitl.LabelWidth = 45
    Me.txtMass_A_seitl.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtMass_A_seitl.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
    Me.txtMass_A_seitl.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
    Me.txtMass_A_seitl.Name = "txtMass_A_seitl"
    Me.txtMass_A_seitl.NewLine = False
    Me.txtMass_A_seitl.NoneText = ""
    Me.txtMass_A_seitl.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtMass_A_seitl.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
    '
    'Item38
    '
    Me.Item38.Enabled = False
    Me.Item38.Height = 4
    Me.Item38.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item38.Name = "Item38"
    '
    'txtMass_E
    '
    Me.txtMass_E.Beschreibung_OnScreen_Tastatur = "EMass:"
    Me.txtMass_E.DecimalPlaces = 3
    Me.txtMass_E.DisplayFormat = "{0:0.###}"
    Me.txtMass_E.Disto_unterstützt = True
    Me.txtMass_E.Height = 19
    Me.txtMass_E.Increment = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtMass_E.ItemWidth = 170
    Me.txtMass_E.Label = "EMass:"
    Me.txtMass_E.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtMass_E.LabelDrawShortcuts = True
    Me.txtMass_E.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtMass_E.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.txtMass_E.LabelShortcutForeColor = System.Drawing.Color.White
    Me.txtMass_E.LabelWidth = 60
    Me.txtMass_E.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtMass_E.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
    Me.txtMass_E.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
    Me.txtMass_E.Name = "txtMass_E"
    Me.txtMass_E.NoneText = ""
    Me.txtMass_E.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtMass_E.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
    '
    'txtMass_E_seitl
    '
    Me.txtMass_E_seitl.Beschreibung_OnScreen_Tastatur = "EMass seitlich:"
    Me.txtMass_E_seitl.DecimalPlaces = 3
    Me.txtMass_E_seitl.DisplayFormat = "{0:0.###}"
    Me.txtMass_E_seitl.Disto_unterstützt = True
    Me.txtMass_E_seitl.Enabled = False
    Me.txtMass_E_seitl.Height = 19
    Me.txtMass_E_seitl.Increment = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtMass_E_seitl.Label = "seitl.:"
    Me.txtMass_E_seitl.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtMass_E_seitl.LabelDrawShortcuts = True
    Me.txtMass_E_seitl.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtMass_E_seitl.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.txtMass_E_seitl.LabelShortcutForeColor = System.Drawing.Color.White
    Me.txtMass_E_seitl.LabelWidth = 45
    Me.txtMass_E_seitl.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtMass_E_seitl.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
    Me.txtMass_E_seitl.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
    Me.txtMass_E_seitl.Name = "txtMass_E_seitl"
    Me.txtMass_E_seitl.NewLine = False
    Me.txtMass_E_seitl.NoneText = ""
    Me.txtMass_E_seitl.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtMass_E_seitl.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
    '
    'Item37
    '
    Me.Item37.Enabled = False
    Me.Item37.Height = 4
    Me.Item37.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item37.Name = "Item37"
    '
    'HeaderGerEM
    '
    Me.HeaderGerEM.Enabled = False
    Me.HeaderGerEM.Height = 19
    Me.HeaderGerEM.ItemWidth = 170
    Me.HeaderGerEM.Label = "gerEM:"
    Me.HeaderGerEM.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.HeaderGerEM.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.HeaderGerEM.LabelWidth = 60
    Me.HeaderGerEM.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.HeaderGerEM.Name = "HeaderGerEM"
    Me.HeaderGerEM.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'HeaderdSErl
    '
    Me.HeaderdSErl.Enabled = False
    Me.HeaderdSErl.Height = 19
    Me.HeaderdSErl.Label = "ΔsErl:"
    Me.HeaderdSErl.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.HeaderdSErl.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.HeaderdSErl.LabelWidth = 45
    Me.HeaderdSErl.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.HeaderdSErl.Name = "HeaderdSErl"
    Me.HeaderdSErl.NewLine = False
    Me.HeaderdSErl.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'Item39
    '
    Me.Item39.Enabled = False
    Me.Item39.Height = 4
    Me.Item39.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item39.Name = "Item39"
    '
    'Item15
    '
    Me.Item15.Enabled = False
    Me.Item15.Height = 18
    Me.Item15.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item15.ItemWidth = 170
    Me.Item15.LabelWidth = 55
    Me.Item15.Name = "Item15"
    '
    'HeaderdSIst
    '
    Me.HeaderdSIst.Enabled = False
    Me.HeaderdSIst.Height = 19
    Me.HeaderdSIst.Label = "ΔsIst:"
    Me.HeaderdSIst.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.HeaderdSIst.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.HeaderdSIst.LabelWidth = 45
    Me.HeaderdSIst.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.HeaderdSIst.Name = "HeaderdSIst"
    Me.HeaderdSIst.NewLine = False
    Me.HeaderdSIst.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'Item18
    '
    Me.Item18.Enabled = False
    Me.Item18.Height = 10
    Me.Item18.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item18.Name = "Item18"
    '
    'cmdNeupunktseite
    '
    Me.cmdNeupunktseite.ButtonLike = True
    Me.cmdNeupunktseite.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdNeupunktseite.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdNeupunktseite.Height = 20
    Me.cmdNeupunktseite.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.cmdNeupunktseite.Label = "Neupunktseite"
    Me.cmdNeupunktseite.LabelDrawShortcuts = True
    Me.cmdNeupunktseite.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.cmdNeupunktseite.LabelShortcutForeColor = System.Drawing.Color.White
    Me.cmdNeupunktseite.LabelWidth = 0
    Me.cmdNeupunktseite.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmdNeupunktseite.Name = "cmdNeupunktseite"
    Me.cmdNeupunktseite.Rechtsklick_möglich = False
    Me.cmdNeupunktseite.Text = "&zur Neupunktseite wechseln"
    Me.cmdNeupunktseite.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.cmdNeupunktseite.TextDrawShortcuts = True
    Me.cmdNeupunktseite.TextShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmdNeupunktseite.TextShortcutForeColor = System.Drawing.Color.Red
    '
    'Page1
    '
    Me.Page1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.Page1.Name = "Page1"
    Me.Page1.Text = "        &Linie"
    Me.Page1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'HeaderNeupunkte
    '
    Me.HeaderNeupunkte.Enabled = False
    Me.HeaderNeupunkte.Height = 0
    Me.HeaderNeupunkte.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderNeupunkte.Label = "        orthogon. Kleinpunkte"
    Me.HeaderNeupunkte.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.HeaderNeupunkte.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
    Me.HeaderNeupunkte.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.HeaderNeupunkte.Name = "HeaderNeupunkte"
    Me.HeaderNeupunkte.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
    '
    'cmdNeupunktposition
    '
    Me.cmdNeupunktposition.ButtonLike = True
    Me.cmdNeupunktposition.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdNeupunktposition.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(159, Byte), Integer)), System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(109, Byte), Integer)), 50, 50, Renvaren.Drawing.FillDirection.Vertical)
    Me.cmdNeupunktposition.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.cmdNeupunktposition.ItemWidth = 130
    Me.cmdNeupunktposition.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
    Me.cmdNeupunktposition.LabelDrawShortcuts = True
    Me.cmdNeupunktposition.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmdNeupunktposition.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.cmdNeupunktposition.LabelWidth = 0
    Me.cmdNeupunktposition.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmdNeupunktposition.Name = "cmdNeupunktposition"
    Me.cmdNeupunktposition.NewLine = False
    Me.cmdNeupunktposition.Rechtsklick_möglich = False
    Me.cmdNeupunktposition.Text = "Punkt 123 von 999"
    Me.cmdNeupunktposition.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.cmdNeupunktposition.TextDrawShortcuts = True
    Me.cmdNeupunktposition.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
    Me.cmdNeupunktposition.TextShortcutBackColor = System.Drawing.Color.Black
    Me.cmdNeupunktposition.TextShortcutForeColor = System.Drawing.Color.White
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
    'Item41
    '
    Me.Item41.Enabled = False
    Me.Item41.Height = 4
    Me.Item41.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item41.Name = "Item41"
    '
    'cmbNeupunktArt_Dummy
    '
    Me.cmbNeupunktArt_Dummy.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
    Me.cmbNeupunktArt_Dummy.Enabled = False
    Me.cmbNeupunktArt_Dummy.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
    Me.cmbNeupunktArt_Dummy.ItemWidth = 210
    Me.cmbNeupunktArt_Dummy.Label = "Punkt&Code:"
    Me.cmbNeupunktArt_Dummy.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.cmbNeupunktArt_Dummy.LabelDrawShortcuts = True
    Me.cmbNeupunktArt_Dummy.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.cmbNeupunktArt_Dummy.LabelForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
    Me.cmbNeupunktArt_Dummy.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmbNeupunktArt_Dummy.LabelShortcutForeColor = System.Drawing.Color.Gray
    Me.cmbNeupunktArt_Dummy.LabelWidth = 80
    Me.cmbNeupunktArt_Dummy.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmbNeupunktArt_Dummy.Name = "cmbNeupunktArt_Dummy"
    Me.cmbNeupunktArt_Dummy.SelectedIndex = 0
    Me.cmbNeupunktArt_Dummy.StringData = New String() {"Neubestimmung"}
    Me.cmbNeupunktArt_Dummy.Text = "Neubestimmung"
    Me.cmbNeupunktArt_Dummy.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'cmbNeupunktArt
    '
    Me.cmbNeupunktArt.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
    Me.cmbNeupunktArt.Enabled = False
    Me.cmbNeupunktArt.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
    Me.cmbNeupunktArt.ItemWidth = 210
    Me.cmbNeupunktArt.Label = "Punkt&Code:"
    Me.cmbNeupunktArt.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.cmbNeupunktArt.LabelDrawShortcuts = True
    Me.cmbNeupunktArt.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.cmbNeupunktArt.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmbNeupunktArt.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.cmbNeupunktArt.LabelWidth = 80
    Me.cmbNeupunktArt.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmbNeupunktArt.Name = "cmbNeupunktArt"
    Me.cmbNeupunktArt.SelectedIndex = 0
    Me.cmbNeupunktArt.StringData = New String() {"Neubestimmung", "Absteckung", "Ignorieren"}
    Me.cmbNeupunktArt.Text = "Neubestimmung"
    Me.cmbNeupunktArt.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.cmbNeupunktArt.Visible = False
    '
    'Item6
    '
    Me.Item6.Enabled = False
    Me.Item6.Height = 4
    Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item6.Name = "Item6"
    '
    'txtLinie
    '
    Me.txtLinie.Beschreibung_OnScreen_Tastatur = "Linie:"
    Me.txtLinie.DecimalPlaces = 3
    Me.txtLinie.DisplayFormat = "{0:0.###}"
    Me.txtLinie.Disto_unterstützt = True
    Me.txtLinie.Height = 19
    Me.txtLinie.Increment = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtLinie.ItemWidth = 170
    Me.txtLinie.Label = "Linie:"
    Me.txtLinie.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtLinie.LabelDrawShortcuts = True
    Me.txtLinie.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtLinie.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.txtLinie.LabelShortcutForeColor = System.Drawing.Color.White
    Me.txtLinie.LabelWidth = 60
    Me.txtLinie.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtLinie.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
    Me.txtLinie.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
    Me.txtLinie.Name = "txtLinie"
    Me.txtLinie.NoneText = ""
    Me.txtLinie.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtLinie.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
    '
    'txtLinie_seitl
    '
    Me.txtLinie_seitl.Beschreibung_OnScreen_Tastatur = "Linie seitlich:"
    Me.txtLinie_seitl.DecimalPlaces = 3
    Me.txtLinie_seitl.DisplayFormat = "{0:0.###}"
    Me.txtLinie_seitl.Disto_unterstützt = True
    Me.txtLinie_seitl.Height = 19
    Me.txtLinie_seitl.Increment = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtLinie_seitl.Label = "seitl.:"
    Me.txtLinie_seitl.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtLinie_seitl.LabelDrawShortcuts = True
    Me.txtLinie_seitl.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtLinie_seitl.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.txtLinie_seitl.LabelShortcutForeColor = System.Drawing.Color.White
    Me.txtLinie_seitl.LabelWidth = 45
    Me.txtLinie_seitl.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtLinie_seitl.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
    Me.txtLinie_seitl.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
    Me.txtLinie_seitl.Name = "txtLinie_seitl"
    Me.txtLinie_seitl.NewLine = False
    Me.txtLinie_seitl.NoneText = ""
    Me.txtLinie_seitl.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtLinie_seitl.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
    '
    'Item9
    '
    Me.Item9.Enabled = False
    Me.Item9.Height = 4
    Me.Item9.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item9.Name = "Item9"
    '
    'Item47
    '
    Me.Item47.Enabled = False
    Me.Item47.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item47.ItemWidth = 50
    Me.Item47.Name = "Item47"
    '
    'txtY
    '
    Me.txtY.Enabled = False
    Me.txtY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.txtY.ItemWidth = 120
    Me.txtY.Label = "Y:"
    Me.txtY.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtY.LabelFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.txtY.LabelForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
    Me.txtY.LabelWidth = 20
    Me.txtY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtY.Name = "txtY"
    Me.txtY.NewLine = False
    Me.txtY.Text = "3409005"
    Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtY.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    '
    'txtX
    '
    Me.txtX.Enabled = False
    Me.txtX.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.txtX.ItemWidth = 120
    Me.txtX.Label = "X:"
    Me.txtX.LabelFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.txtX.LabelForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
    Me.txtX.LabelWidth = 20
    Me.txtX.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtX.Name = "txtX"
    Me.txtX.NewLine = False
    Me.txtX.Text = "5725548"
    Me.txtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtX.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    '
    'txtZ
    '
    Me.txtZ.Enabled = False
    Me.txtZ.Height = 108
    Me.txtZ.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.txtZ.Label = "Z:"
    Me.txtZ.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
    Me.txtZ.LabelForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
    Me.txtZ.LabelWidth = 20
    Me.txtZ.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtZ.Name = "txtZ"
    Me.txtZ.NewLine = False
    Me.txtZ.Text = "123,456"
    Me.txtZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtZ.Visible = False
    '
    'Item42
    '
    Me.Item42.Enabled = False
    Me.Item42.Height = 2
    Me.Item42.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item42.Name = "Item42"
    '
    'cmdPNR_N
    '
    Me.cmdPNR_N.ButtonLike = True
    Me.cmdPNR_N.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdPNR_N.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdPNR_N.Height = 20
    Me.cmdPNR_N.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.cmdPNR_N.ItemWidth = 60
    Me.cmdPNR_N.LabelDrawShortcuts = True
    Me.cmdPNR_N.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
    Me.cmdPNR_N.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.cmdPNR_N.LabelShortcutForeColor = System.Drawing.Color.White
    Me.cmdPNR_N.LabelWidth = 0
    Me.cmdPNR_N.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmdPNR_N.Name = "cmdPNR_N"
    Me.cmdPNR_N.Rechtsklick_möglich = False
    Me.cmdPNR_N.Text = "N. Pkt"
    Me.cmdPNR_N.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.cmdPNR_N.TextDrawShortcuts = True
    Me.cmdPNR_N.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
    Me.cmdPNR_N.TextShortcutBackColor = System.Drawing.Color.Black
    Me.cmdPNR_N.TextShortcutForeColor = System.Drawing.Color.White
    '
    'txtPNR_N
    '
    Me.txtPNR_N.Beschreibung_OnScreen_Tastatur = "PNR Neupunkt:"
    Me.txtPNR_N.Disto_unterstützt = False
    Me.txtPNR_N.Height = 20
    Me.txtPNR_N.ist_PNR_Feld = True
    Me.txtPNR_N.ItemWidth = 145
    Me.txtPNR_N.Label = "N.Pkt:"
    Me.txtPNR_N.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtPNR_N.LabelDrawShortcuts = True
    Me.txtPNR_N.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtPNR_N.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.txtPNR_N.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.txtPNR_N.LabelWidth = 0
    Me.txtPNR_N.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtPNR_N.MaxLength = 18
    Me.txtPNR_N.Name = "txtPNR_N"
    Me.txtPNR_N.NewLine = False
    Me.txtPNR_N.PNR_AltNeu_Einfärbung = True
    Me.txtPNR_N.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'Item5
    '
    Me.Item5.Enabled = False
    Me.Item5.Height = 8
    Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item5.Name = "Item5"
    '
    'txtSY
    '
    Me.txtSY.Beschreibung_OnScreen_Tastatur = "SY:"
    Me.txtSY.Disto_unterstützt = False
    Me.txtSY.Height = 19
    Me.txtSY.ist_PNR_Feld = False
    Me.txtSY.ItemWidth = 140
    Me.txtSY.Label = "S&Y:"
    Me.txtSY.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtSY.LabelDrawShortcuts = True
    Me.txtSY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtSY.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.txtSY.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.txtSY.LabelWidth = 60
    Me.txtSY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
    Me.txtSY.MaxLength = 8
    Me.txtSY.Name = "txtSY"
    Me.txtSY.PNR_AltNeu_Einfärbung = False
    Me.txtSY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'Item46
    '
    Me.Item46.ItemWidth = 0
    Me.Item46.Name = "Item46"
    Me.Item46.NewLine = False
    '
    'txtABM
    '
    Me.txtABM.AllowNoneValue = True
    Me.txtABM.Beschreibung_OnScreen_Tastatur = "ABM:"
    Me.txtABM.Disto_unterstützt = False
    Me.txtABM.Height = 19
    Me.txtABM.Increment = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtABM.ItemWidth = 140
    Me.txtABM.Label = "AB&M:"
    Me.txtABM.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtABM.LabelDrawShortcuts = True
    Me.txtABM.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtABM.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.txtABM.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.txtABM.LabelWidth = 60
    Me.txtABM.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
    Me.txtABM.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
    Me.txtABM.Name = "txtABM"
    Me.txtABM.NewLine = False
    Me.txtABM.NoneText = ""
    Me.txtABM.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtABM.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
    '
    'Item10
    '
    Me.Item10.Enabled = False
    Me.Item10.Height = 2
    Me.Item10.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item10.Name = "Item10"
    '
    'txtGST
    '
    Me.txtGST.AllowNoneValue = True
    Me.txtGST.Beschreibung_OnScreen_Tastatur = "GST:"
    Me.txtGST.Disto_unterstützt = False
    Me.txtGST.Height = 19
    Me.txtGST.Increment = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtGST.ItemWidth = 140
    Me.txtGST.Label = "GS&T:"
    Me.txtGST.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtGST.LabelDrawShortcuts = True
    Me.txtGST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtGST.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.txtGST.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.txtGST.LabelWidth = 60
    Me.txtGST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
    Me.txtGST.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
    Me.txtGST.Name = "txtGST"
    Me.txtGST.NoneText = ""
    Me.txtGST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtGST.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
    '
    'txtDES
    '
    Me.txtDES.AllowNoneValue = True
    Me.txtDES.Beschreibung_OnScreen_Tastatur = "DES:"
    Me.txtDES.Disto_unterstützt = False
    Me.txtDES.Height = 19
    Me.txtDES.Increment = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtDES.ItemWidth = 140
    Me.txtDES.Label = "&DES:"
    Me.txtDES.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtDES.LabelDrawShortcuts = True
    Me.txtDES.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtDES.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.txtDES.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.txtDES.LabelWidth = 60
    Me.txtDES.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
    Me.txtDES.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
    Me.txtDES.Name = "txtDES"
    Me.txtDES.NewLine = False
    Me.txtDES.NoneText = ""
    Me.txtDES.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtDES.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
    '
    'Item7
    '
    Me.Item7.Enabled = False
    Me.Item7.Height = 2
    Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item7.Name = "Item7"
    '
    'txtKST
    '
    Me.txtKST.AllowNoneValue = True
    Me.txtKST.Beschreibung_OnScreen_Tastatur = "KST:"
    Me.txtKST.Disto_unterstützt = False
    Me.txtKST.Height = 19
    Me.txtKST.Increment = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtKST.ItemWidth = 140
    Me.txtKST.Label = "&KST:"
    Me.txtKST.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtKST.LabelDrawShortcuts = True
    Me.txtKST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtKST.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.txtKST.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.txtKST.LabelWidth = 60
    Me.txtKST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
    Me.txtKST.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
    Me.txtKST.Name = "txtKST"
    Me.txtKST.NoneText = ""
    Me.txtKST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.txtKST.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
    '
    'cmbOA
    '
    Me.cmbOA.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
    Me.cmbOA.Height = 19
    Me.cmbOA.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
    Me.cmbOA.Label = "O&A:"
    Me.cmbOA.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.cmbOA.LabelDrawShortcuts = True
    Me.cmbOA.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.cmbOA.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmbOA.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.cmbOA.LabelWidth = 60
    Me.cmbOA.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmbOA.Name = "cmbOA"
    Me.cmbOA.NewLine = False
    Me.cmbOA.StringData = New String() {"", "LageFP", "GrenzPkt", "SicherPkt", "SonstVP", "BesGebP", "BesBWP", "BesTopP"}
    Me.cmbOA.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'Page2
    '
    Me.Page2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.Page2.Name = "Page2"
    Me.Page2.Text = "   &Neupunkte"
    Me.Page2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'HeaderAbsteckung
    '
    Me.HeaderAbsteckung.Enabled = False
    Me.HeaderAbsteckung.Height = 0
    Me.HeaderAbsteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderAbsteckung.Label = "        orthogon. Kleinpunkte"
    Me.HeaderAbsteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.HeaderAbsteckung.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
    Me.HeaderAbsteckung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.HeaderAbsteckung.Name = "HeaderAbsteckung"
    Me.HeaderAbsteckung.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
    '
    'HeaderAbsteckung2
    '
    Me.HeaderAbsteckung2.Enabled = False
    Me.HeaderAbsteckung2.Height = 0
    Me.HeaderAbsteckung2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderAbsteckung2.ItemWidth = 125
    Me.HeaderAbsteckung2.Label = "Punkt 123 von 123"
    Me.HeaderAbsteckung2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
    Me.HeaderAbsteckung2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.HeaderAbsteckung2.Name = "HeaderAbsteckung2"
    Me.HeaderAbsteckung2.NewLine = False
    Me.HeaderAbsteckung2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
    '
    'ItemPicture_Speichern21
    '
    Me.ItemPicture_Speichern21.AutoTransparent = True
    Me.ItemPicture_Speichern21.Enabled = False
    Me.ItemPicture_Speichern21.freie_Positionierung = True
    Me.ItemPicture_Speichern21.Height = 0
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
    Me.ItemPicture_Speichern22.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.ItemPicture_Speichern22.ItemWidth = 0
    Me.ItemPicture_Speichern22.LabelWidth = 0
    Me.ItemPicture_Speichern22.Name = "ItemPicture_Speichern22"
    Me.ItemPicture_Speichern22.NewLine = False
    Me.ItemPicture_Speichern22.Stretch_Image = True
    Me.ItemPicture_Speichern22.XY_Position_auf_Detailview = New System.Drawing.Rectangle(18, 0, 16, 16)
    '
    'Item11
    '
    Me.Item11.Enabled = False
    Me.Item11.Height = 4
    Me.Item11.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item11.Name = "Item11"
    '
    'cmdPNR_Absteckung
    '
    Me.cmdPNR_Absteckung.ButtonLike = True
    Me.cmdPNR_Absteckung.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdPNR_Absteckung.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdPNR_Absteckung.Height = 20
    Me.cmdPNR_Absteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.cmdPNR_Absteckung.ItemWidth = 60
    Me.cmdPNR_Absteckung.LabelDrawShortcuts = True
    Me.cmdPNR_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
    Me.cmdPNR_Absteckung.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmdPNR_Absteckung.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.cmdPNR_Absteckung.LabelWidth = 0
    Me.cmdPNR_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmdPNR_Absteckung.Name = "cmdPNR_Absteckung"
    Me.cmdPNR_Absteckung.Rechtsklick_möglich = False
    Me.cmdPNR_Absteckung.Text = "PNR"
    Me.cmdPNR_Absteckung.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.cmdPNR_Absteckung.TextDrawShortcuts = True
    Me.cmdPNR_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
    Me.cmdPNR_Absteckung.TextShortcutBackColor = System.Drawing.Color.Black
    Me.cmdPNR_Absteckung.TextShortcutForeColor = System.Drawing.Color.White
    '
    'txtPNR_Absteckung
    '
    Me.txtPNR_Absteckung.Beschreibung_OnScreen_Tastatur = "PNR Absteckung:"
    Me.txtPNR_Absteckung.Disto_unterstützt = False
    Me.txtPNR_Absteckung.Height = 20
    Me.txtPNR_Absteckung.ist_PNR_Feld = True
    Me.txtPNR_Absteckung.ItemWidth = 145
    Me.txtPNR_Absteckung.Label = "-"
    Me.txtPNR_Absteckung.LabelDrawShortcuts = True
    Me.txtPNR_Absteckung.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.txtPNR_Absteckung.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.txtPNR_Absteckung.LabelWidth = 0
    Me.txtPNR_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtPNR_Absteckung.MaxLength = 18
    Me.txtPNR_Absteckung.Name = "txtPNR_Absteckung"
    Me.txtPNR_Absteckung.NewLine = False
    Me.txtPNR_Absteckung.PNR_AltNeu_Einfärbung = True
    Me.txtPNR_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'ItmAbsteckung_nicht_vorhanden
    '
    Me.ItmAbsteckung_nicht_vorhanden.LabelHeight = 0
    Me.ItmAbsteckung_nicht_vorhanden.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.ItmAbsteckung_nicht_vorhanden.Name = "ItmAbsteckung_nicht_vorhanden"
    Me.ItmAbsteckung_nicht_vorhanden.NewLine = False
    Me.ItmAbsteckung_nicht_vorhanden.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
    Me.ItmAbsteckung_nicht_vorhanden.Text = "nicht vorhanden!"
    Me.ItmAbsteckung_nicht_vorhanden.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.ItmAbsteckung_nicht_vorhanden.TextBackColor = System.Drawing.Color.Red
    Me.ItmAbsteckung_nicht_vorhanden.TextForeColor = System.Drawing.Color.Yellow
    Me.ItmAbsteckung_nicht_vorhanden.Visible = False
    '
    'Item12
    '
    Me.Item12.Enabled = False
    Me.Item12.Height = 8
    Me.Item12.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item12.Name = "Item12"
    '
    'txtLinie_Absteckung
    '
    Me.txtLinie_Absteckung.Height = 19
    Me.txtLinie_Absteckung.ItemWidth = 170
    Me.txtLinie_Absteckung.Label = "Linie:"
    Me.txtLinie_Absteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtLinie_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtLinie_Absteckung.LabelWidth = 60
    Me.txtLinie_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtLinie_Absteckung.Name = "txtLinie_Absteckung"
    Me.txtLinie_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'txtLinie_seitl_Absteckung
    '
    Me.txtLinie_seitl_Absteckung.Height = 19
    Me.txtLinie_seitl_Absteckung.Label = "seitl.:"
    Me.txtLinie_seitl_Absteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtLinie_seitl_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtLinie_seitl_Absteckung.LabelWidth = 45
    Me.txtLinie_seitl_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtLinie_seitl_Absteckung.Name = "txtLinie_seitl_Absteckung"
    Me.txtLinie_seitl_Absteckung.NewLine = False
    Me.txtLinie_seitl_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'Item13
    '
    Me.Item13.Enabled = False
    Me.Item13.Height = 4
    Me.Item13.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item13.Name = "Item13"
    '
    'Item14
    '
    Me.Item14.Enabled = False
    Me.Item14.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item14.ItemWidth = 50
    Me.Item14.Name = "Item14"
    '
    'txtY_Absteckung
    '
    Me.txtY_Absteckung.Enabled = False
    Me.txtY_Absteckung.Height = 18
    Me.txtY_Absteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.txtY_Absteckung.ItemWidth = 120
    Me.txtY_Absteckung.Label = "Y:"
    Me.txtY_Absteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtY_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.txtY_Absteckung.LabelForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
    Me.txtY_Absteckung.LabelWidth = 20
    Me.txtY_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtY_Absteckung.Name = "txtY_Absteckung"
    Me.txtY_Absteckung.NewLine = False
    Me.txtY_Absteckung.Text = "3409005"
    Me.txtY_Absteckung.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtY_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    '
    'txtX_Absteckung
    '
    Me.txtX_Absteckung.Enabled = False
    Me.txtX_Absteckung.Height = 18
    Me.txtX_Absteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.txtX_Absteckung.ItemWidth = 120
    Me.txtX_Absteckung.Label = "X:"
    Me.txtX_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
    Me.txtX_Absteckung.LabelForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
    Me.txtX_Absteckung.LabelWidth = 20
    Me.txtX_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtX_Absteckung.Name = "txtX_Absteckung"
    Me.txtX_Absteckung.NewLine = False
    Me.txtX_Absteckung.Text = "5725548"
    Me.txtX_Absteckung.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtX_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
    '
    'Item16
    '
    Me.Item16.Enabled = False
    Me.Item16.Height = 4
    Me.Item16.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item16.Name = "Item16"
    '
    'txtSY_Absteckung
    '
    Me.txtSY_Absteckung.Height = 21
    Me.txtSY_Absteckung.ItemWidth = 140
    Me.txtSY_Absteckung.Label = "SY:"
    Me.txtSY_Absteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtSY_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtSY_Absteckung.LabelWidth = 60
    Me.txtSY_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
    Me.txtSY_Absteckung.Name = "txtSY_Absteckung"
    Me.txtSY_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'txtABM_Absteckung
    '
    Me.txtABM_Absteckung.Height = 21
    Me.txtABM_Absteckung.ItemWidth = 140
    Me.txtABM_Absteckung.Label = "ABM:"
    Me.txtABM_Absteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtABM_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtABM_Absteckung.LabelWidth = 60
    Me.txtABM_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
    Me.txtABM_Absteckung.Name = "txtABM_Absteckung"
    Me.txtABM_Absteckung.NewLine = False
    Me.txtABM_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'Item17
    '
    Me.Item17.Enabled = False
    Me.Item17.Height = 2
    Me.Item17.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item17.Name = "Item17"
    '
    'txtGST_Absteckung
    '
    Me.txtGST_Absteckung.Height = 21
    Me.txtGST_Absteckung.ItemWidth = 140
    Me.txtGST_Absteckung.Label = "GST:"
    Me.txtGST_Absteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtGST_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtGST_Absteckung.LabelWidth = 60
    Me.txtGST_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
    Me.txtGST_Absteckung.Name = "txtGST_Absteckung"
    Me.txtGST_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'txtDES_Absteckung
    '
    Me.txtDES_Absteckung.Height = 21
    Me.txtDES_Absteckung.ItemWidth = 140
    Me.txtDES_Absteckung.Label = "DES:"
    Me.txtDES_Absteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtDES_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtDES_Absteckung.LabelWidth = 60
    Me.txtDES_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
    Me.txtDES_Absteckung.Name = "txtDES_Absteckung"
    Me.txtDES_Absteckung.NewLine = False
    Me.txtDES_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'Item19
    '
    Me.Item19.Enabled = False
    Me.Item19.Height = 2
    Me.Item19.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item19.Name = "Item19"
    '
    'txtKST_Absteckung
    '
    Me.txtKST_Absteckung.Height = 21
    Me.txtKST_Absteckung.ItemWidth = 140
    Me.txtKST_Absteckung.Label = "KST:"
    Me.txtKST_Absteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtKST_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtKST_Absteckung.LabelWidth = 60
    Me.txtKST_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
    Me.txtKST_Absteckung.Name = "txtKST_Absteckung"
    Me.txtKST_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'txtOA_Absteckung
    '
    Me.txtOA_Absteckung.Height = 21
    Me.txtOA_Absteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
    Me.txtOA_Absteckung.Label = "OA:"
    Me.txtOA_Absteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtOA_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtOA_Absteckung.LabelWidth = 60
    Me.txtOA_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
    Me.txtOA_Absteckung.Name = "txtOA_Absteckung"
    Me.txtOA_Absteckung.NewLine = False
    Me.txtOA_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'ItemPageBreak_MideVo1
    '
    Me.ItemPageBreak_MideVo1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    Me.ItemPageBreak_MideVo1.Name = "ItemPageBreak_MideVo1"
    Me.ItemPageBreak_MideVo1.Text = "   &Absteckung"
    Me.ItemPageBreak_MideVo1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'txtMittelung_PNR
    '
    Me.txtMittelung_PNR.Beschreibung_OnScreen_Tastatur = ""
    Me.txtMittelung_PNR.Disto_unterstützt = False
    Me.txtMittelung_PNR.Enabled = False
    Me.txtMittelung_PNR.ist_PNR_Feld = False
    Me.txtMittelung_PNR.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.txtMittelung_PNR.ItemWidth = 200
    Me.txtMittelung_PNR.Label = "PNR:"
    Me.txtMittelung_PNR.LabelDrawShortcuts = True
    Me.txtMittelung_PNR.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtMittelung_PNR.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.txtMittelung_PNR.LabelShortcutForeColor = System.Drawing.Color.White
    Me.txtMittelung_PNR.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtMittelung_PNR.Name = "txtMittelung_PNR"
    Me.txtMittelung_PNR.PNR_AltNeu_Einfärbung = False
    Me.txtMittelung_PNR.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'txtMittelung_DY
    '
    Me.txtMittelung_DY.Beschreibung_OnScreen_Tastatur = ""
    Me.txtMittelung_DY.Disto_unterstützt = False
    Me.txtMittelung_DY.Enabled = False
    Me.txtMittelung_DY.ist_PNR_Feld = False
    Me.txtMittelung_DY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.txtMittelung_DY.Label = "ΔY:"
    Me.txtMittelung_DY.LabelDrawShortcuts = True
    Me.txtMittelung_DY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtMittelung_DY.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.txtMittelung_DY.LabelShortcutForeColor = System.Drawing.Color.White
    Me.txtMittelung_DY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtMittelung_DY.Name = "txtMittelung_DY"
    Me.txtMittelung_DY.PNR_AltNeu_Einfärbung = False
    Me.txtMittelung_DY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'txtMittelung_DX
    '
    Me.txtMittelung_DX.Beschreibung_OnScreen_Tastatur = ""
    Me.txtMittelung_DX.Disto_unterstützt = False
    Me.txtMittelung_DX.Enabled = False
    Me.txtMittelung_DX.ist_PNR_Feld = False
    Me.txtMittelung_DX.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.txtMittelung_DX.Label = "ΔX:"
    Me.txtMittelung_DX.LabelDrawShortcuts = True
    Me.txtMittelung_DX.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtMittelung_DX.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.txtMittelung_DX.LabelShortcutForeColor = System.Drawing.Color.White
    Me.txtMittelung_DX.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtMittelung_DX.Name = "txtMittelung_DX"
    Me.txtMittelung_DX.PNR_AltNeu_Einfärbung = False
    Me.txtMittelung_DX.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'txtMittelung_DZ
    '
    Me.txtMittelung_DZ.Beschreibung_OnScreen_Tastatur = ""
    Me.txtMittelung_DZ.Disto_unterstützt = False
    Me.txtMittelung_DZ.Enabled = False
    Me.txtMittelung_DZ.ist_PNR_Feld = False
    Me.txtMittelung_DZ.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.txtMittelung_DZ.Label = "ΔZ:"
    Me.txtMittelung_DZ.LabelDrawShortcuts = True
    Me.txtMittelung_DZ.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.txtMittelung_DZ.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.txtMittelung_DZ.LabelShortcutForeColor = System.Drawing.Color.White
    Me.txtMittelung_DZ.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.txtMittelung_DZ.Name = "txtMittelung_DZ"
    Me.txtMittelung_DZ.PNR_AltNeu_Einfärbung = False
    Me.txtMittelung_DZ.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'cmbMittel_Auswahl
    '
    Me.cmbMittel_Auswahl.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
    Me.cmbMittel_Auswahl.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
    Me.cmbMittel_Auswahl.Label = "Wahl:"
    Me.cmbMittel_Auswahl.LabelDrawShortcuts = True
    Me.cmbMittel_Auswahl.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
    Me.cmbMittel_Auswahl.LabelShortcutBackColor = System.Drawing.Color.Black
    Me.cmbMittel_Auswahl.LabelShortcutForeColor = System.Drawing.Color.White
    Me.cmbMittel_Auswahl.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmbMittel_Auswahl.Name = "cmbMittel_Auswahl"
    Me.cmbMittel_Auswahl.SelectedIndex = 1
    Me.cmbMittel_Auswahl.StringData = New String() {"Mittel bilden", "alten Punkt halten", "neuen Punkt einführen", "Y/X (alt) / Z (neu)", "Y/X (neu) / Z (alt)"}
    Me.cmbMittel_Auswahl.Text = "alten Punkt halten"
    Me.cmbMittel_Auswahl.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
    '
    'frmOrthogonale_Kleinpunkte
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.AutoScroll = True
    Me.ClientSize = New System.Drawing.Size(320, 240)
    Me.ControlBox = False
    Me.Controls.Add(Me.cmdAbsteckung_Abbrechen)
    Me.Controls.Add(Me.cmdAbsteckung_Übernehmen)
    Me.Controls.Add(Me.cmdRechtsNeu)
    Me.Controls.Add(Me.cmdLinksNeu)
    Me.Controls.Add(Me.cmdLöschen)
    Me.Controls.Add(Me.cmdHinzu)
    Me.Controls.Add(Me.DetailView1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmOrthogonale_Kleinpunkte"
    Me.Text = "frmOrthogonale_Kleinpunkte"
    CType(Me.cmdLinksNeu, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmdRechtsNeu, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmdHinzu, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmdLöschen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmdAbsteckung_Abbrechen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmdAbsteckung_Übernehmen, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
