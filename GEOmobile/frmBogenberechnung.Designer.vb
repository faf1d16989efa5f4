Partial Class frmBogenberechnung
    Inherits MideVo_Controls.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBogenberechnung))
		Me.DetailView1 = New DetailView_MideVo
		Me.HeaderTitel = New Renvaren.Controls.DetailView.Item
		Me.HeaderTitel2 = New Renvaren.Controls.DetailView.Item
		Me.ItemPicture_Speichern1 = New ItemPicture_MideVo
		Me.ItemPicture_Speichern2 = New ItemPicture_MideVo
		Me.Item4 = New Renvaren.Controls.DetailView.Item
		Me.cmdPNR_1 = New ItemLink_MideVo
		Me.txtPNR_1 = New ItemTextBox_MideVo
		Me.Item1_XY = New Renvaren.Controls.DetailView.Item
		Me.Header1Pkt_Y = New Renvaren.Controls.DetailView.Item
		Me.Header1Pkt_X = New Renvaren.Controls.DetailView.Item
		Me.Item1 = New Renvaren.Controls.DetailView.Item
		Me.cmdPNR_2 = New ItemLink_MideVo
		Me.txtPNR_2 = New ItemTextBox_MideVo
		Me.Item2_XY = New Renvaren.Controls.DetailView.Item
		Me.Header2Pkt_Y = New Renvaren.Controls.DetailView.Item
		Me.Header2Pkt_X = New Renvaren.Controls.DetailView.Item
		Me.Item2 = New Renvaren.Controls.DetailView.Item
		Me.cmdPNR_3 = New ItemLink_MideVo
		Me.txtPNR_3 = New ItemTextBox_MideVo
		Me.Item3_XY = New Renvaren.Controls.DetailView.Item
		Me.Header3Pkt_Y = New Renvaren.Controls.DetailView.Item
		Me.Header3Pkt_X = New Renvaren.Controls.DetailView.Item
		Me.Item5 = New Renvaren.Controls.DetailView.Item
		Me.lbBogenlänge = New Renvaren.Controls.DetailView.Item
		Me.lbR1 = New Renvaren.Controls.DetailView.Item
		Me.lbR2 = New Renvaren.Controls.DetailView.Item
		Me.Item10 = New Renvaren.Controls.DetailView.Item
		Me.cmdSeiteWechseln = New ItemLink_MideVo
		Me.ItemPageBreak1 = New ItemPageBreak_MideVo
		Me.HeaderNeupunkte = New Renvaren.Controls.DetailView.Item
		Me.HeaderNeupunktposition = New Renvaren.Controls.DetailView.Item
		Me.ItemPicture_Speichern11 = New ItemPicture_MideVo
		Me.ItemPicture_Speichern12 = New ItemPicture_MideVo
		Me.Item6 = New Renvaren.Controls.DetailView.Item
		Me.cmbNeupunktArt = New ItemCombobox_MideVo
		Me.Item3 = New Renvaren.Controls.DetailView.Item
		Me.txtAnzahlBogenpunkte = New ItemNumeric_MideVo
		Me.txtBogenlänge = New ItemNumeric_MideVo
		Me.Item7 = New Renvaren.Controls.DetailView.Item
		Me.lbYXZ = New Renvaren.Controls.DetailView.Item
		Me.Item12 = New Renvaren.Controls.DetailView.Item
		Me.txtPNR_N = New ItemNumeric_MideVo
		Me.Item42 = New Renvaren.Controls.DetailView.Item
		Me.cmbOA = New ItemCombobox_MideVo
		Me.txtSY = New ItemTextBox_MideVo
		Me.txtABM = New ItemNumeric_MideVo
		Me.txtGST = New ItemNumeric_MideVo
		Me.txtDES = New ItemNumeric_MideVo
		Me.txtKST = New ItemNumeric_MideVo
		Me.Item11 = New Renvaren.Controls.DetailView.Item
		Me.ItemPageBreak2 = New ItemPageBreak_MideVo
		Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo
		Me.cmdOK = New MideVo_Controls.ImageButton_MideVo
		CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'DetailView1
		'
		Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
		Me.DetailView1.BackColor = System.Drawing.SystemColors.Window
		Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
		Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.DetailView1.EnableDesignTimeCustomItems = True
		Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.LightGray, CType(0, Renvaren.Controls.DetailView.FillDirection))
		Me.DetailView1.GradientColor_erzwingen = False
		Me.DetailView1.Items.Add(Me.HeaderTitel)
		Me.DetailView1.Items.Add(Me.HeaderTitel2)
		Me.DetailView1.Items.Add(Me.ItemPicture_Speichern1)
		Me.DetailView1.Items.Add(Me.ItemPicture_Speichern2)
		Me.DetailView1.Items.Add(Me.Item4)
		Me.DetailView1.Items.Add(Me.cmdPNR_1)
		Me.DetailView1.Items.Add(Me.txtPNR_1)
		Me.DetailView1.Items.Add(Me.Item1_XY)
		Me.DetailView1.Items.Add(Me.Header1Pkt_Y)
		Me.DetailView1.Items.Add(Me.Header1Pkt_X)
		Me.DetailView1.Items.Add(Me.Item1)
		Me.DetailView1.Items.Add(Me.cmdPNR_2)
		Me.DetailView1.Items.Add(Me.txtPNR_2)
		Me.DetailView1.Items.Add(Me.Item2_XY)
		Me.DetailView1.Items.Add(Me.Header2Pkt_Y)
		Me.DetailView1.Items.Add(Me.Header2Pkt_X)
		Me.DetailView1.Items.Add(Me.Item2)
		Me.DetailView1.Items.Add(Me.cmdPNR_3)
		Me.DetailView1.Items.Add(Me.txtPNR_3)
		Me.DetailView1.Items.Add(Me.Item3_XY)
		Me.DetailView1.Items.Add(Me.Header3Pkt_Y)
		Me.DetailView1.Items.Add(Me.Header3Pkt_X)
		Me.DetailView1.Items.Add(Me.Item5)
		Me.DetailView1.Items.Add(Me.lbBogenlänge)
		Me.DetailView1.Items.Add(Me.lbR1)
		Me.DetailView1.Items.Add(Me.lbR2)
		Me.DetailView1.Items.Add(Me.Item10)
		Me.DetailView1.Items.Add(Me.cmdSeiteWechseln)
		Me.DetailView1.Items.Add(Me.ItemPageBreak1)
		Me.DetailView1.Items.Add(Me.HeaderNeupunkte)
		Me.DetailView1.Items.Add(Me.HeaderNeupunktposition)
		Me.DetailView1.Items.Add(Me.ItemPicture_Speichern11)
		Me.DetailView1.Items.Add(Me.ItemPicture_Speichern12)
		Me.DetailView1.Items.Add(Me.Item6)
		Me.DetailView1.Items.Add(Me.cmbNeupunktArt)
		Me.DetailView1.Items.Add(Me.Item3)
		Me.DetailView1.Items.Add(Me.txtAnzahlBogenpunkte)
		Me.DetailView1.Items.Add(Me.txtBogenlänge)
		Me.DetailView1.Items.Add(Me.Item7)
		Me.DetailView1.Items.Add(Me.lbYXZ)
		Me.DetailView1.Items.Add(Me.Item12)
		Me.DetailView1.Items.Add(Me.txtPNR_N)
		Me.DetailView1.Items.Add(Me.Item42)
		Me.DetailView1.Items.Add(Me.cmbOA)
		Me.DetailView1.Items.Add(Me.txtSY)
		Me.DetailView1.Items.Add(Me.txtABM)
		Me.DetailView1.Items.Add(Me.txtGST)
		Me.DetailView1.Items.Add(Me.txtDES)
		Me.DetailView1.Items.Add(Me.txtKST)
		Me.DetailView1.Items.Add(Me.Item11)
		Me.DetailView1.Items.Add(Me.ItemPageBreak2)
		Me.DetailView1.LabelWidth = 49
		Me.DetailView1.Location = New System.Drawing.Point(0, 0)
		Me.DetailView1.Name = "DetailView1"
		Me.DetailView1.PagerHeight = 28
		Me.DetailView1.PagesNoPrefix = False
		Me.DetailView1.PagingStyle = CType(1, Renvaren.Controls.DetailView.RenvarenPageStyle)
		Me.DetailView1.Size = New System.Drawing.Size(320, 240)
		Me.DetailView1.TabIndex = 0
		Me.DetailView1.TabStop = False
		Me.DetailView1.UseGradient = True
		'
		'HeaderTitel
		'
		Me.HeaderTitel.Enabled = False
		Me.HeaderTitel.Height = 0
		Me.HeaderTitel.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.HeaderTitel.Label = "       Kreisbogenberechnung"
		Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
		Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.HeaderTitel.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.HeaderTitel.Name = "HeaderTitel"
		Me.HeaderTitel.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
		Me.HeaderTitel.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'HeaderTitel2
		'
		Me.HeaderTitel2.Enabled = False
		Me.HeaderTitel2.Height = 0
		Me.HeaderTitel2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.HeaderTitel2.ItemWidth = 130
		Me.HeaderTitel2.Label = "Altpunkte"
		Me.HeaderTitel2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
		Me.HeaderTitel2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.HeaderTitel2.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.HeaderTitel2.Name = "HeaderTitel2"
		Me.HeaderTitel2.NewLine = False
		Me.HeaderTitel2.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
		'
		'ItemPicture_Speichern1
		'
		Me.ItemPicture_Speichern1.AutoTransparent = True
		Me.ItemPicture_Speichern1.Enabled = False
		Me.ItemPicture_Speichern1.freie_Positionierung = True
		Me.ItemPicture_Speichern1.Height = 0
		Me.ItemPicture_Speichern1.Image = CType(resources.GetObject("ItemPicture_Speichern1.Image"), System.Drawing.Bitmap)
		Me.ItemPicture_Speichern1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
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
		Me.ItemPicture_Speichern2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.ItemPicture_Speichern2.ItemWidth = 0
		Me.ItemPicture_Speichern2.LabelWidth = 0
		Me.ItemPicture_Speichern2.Name = "ItemPicture_Speichern2"
		Me.ItemPicture_Speichern2.NewLine = False
		Me.ItemPicture_Speichern2.Stretch_Image = True
		Me.ItemPicture_Speichern2.XY_Position_auf_Detailview = New System.Drawing.Rectangle(18, 0, 16, 16)
		'
		'Item4
		'
		Me.Item4.Enabled = False
		Me.Item4.Height = 4
		Me.Item4.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item4.Name = "Item4"
		'
		'cmdPNR_1
		'
		Me.cmdPNR_1.ButtonLike = True
		Me.cmdPNR_1.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
		Me.cmdPNR_1.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
		Me.cmdPNR_1.Height = 20
		Me.cmdPNR_1.ItemWidth = 68
		Me.cmdPNR_1.LabelDrawShortcuts = True
		Me.cmdPNR_1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
		Me.cmdPNR_1.LabelShortcutBackColor = System.Drawing.Color.Black
		Me.cmdPNR_1.LabelShortcutForeColor = System.Drawing.Color.White
		Me.cmdPNR_1.LabelWidth = 0
		Me.cmdPNR_1.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.cmdPNR_1.Name = "cmdPNR_1"
		Me.cmdPNR_1.Rechtsklick_möglich = False
		Me.cmdPNR_1.Style = CType(4, Renvaren.Controls.DetailView.RenvarenItemStyle)
		Me.cmdPNR_1.Text = "Pkt BA"
		Me.cmdPNR_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.cmdPNR_1.TextDrawShortcuts = True
		Me.cmdPNR_1.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
		Me.cmdPNR_1.TextShortcutBackColor = System.Drawing.Color.Black
		Me.cmdPNR_1.TextShortcutForeColor = System.Drawing.Color.White
		'
		'txtPNR_1
		'
		Me.txtPNR_1.Beschreibung_OnScreen_Tastatur = "PNR Bogenanfang:"
		Me.txtPNR_1.Disto_unterstützt = False
		Me.txtPNR_1.Height = 19
		Me.txtPNR_1.ist_PNR_Feld = True
		Me.txtPNR_1.ItemWidth = 145
		Me.txtPNR_1.Label = "-"
		Me.txtPNR_1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtPNR_1.LabelDrawShortcuts = True
		Me.txtPNR_1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.txtPNR_1.LabelShortcutBackColor = System.Drawing.Color.Transparent
		Me.txtPNR_1.LabelShortcutForeColor = System.Drawing.Color.Red
		Me.txtPNR_1.LabelWidth = 0
		Me.txtPNR_1.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.txtPNR_1.MaxLength = 18
		Me.txtPNR_1.Name = "txtPNR_1"
		Me.txtPNR_1.NewLine = False
		Me.txtPNR_1.PNR_AltNeu_Einfärbung = True
		Me.txtPNR_1.Style = CType(4, Renvaren.Controls.DetailView.RenvarenItemStyle)
		Me.txtPNR_1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'Item1_XY
		'
		Me.Item1_XY.Enabled = False
		Me.Item1_XY.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item1_XY.ItemWidth = 0
		Me.Item1_XY.Name = "Item1_XY"
		Me.Item1_XY.NewLine = False
		Me.Item1_XY.Visible = False
		'
		'Header1Pkt_Y
		'
		Me.Header1Pkt_Y.Enabled = False
		Me.Header1Pkt_Y.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Header1Pkt_Y.Label = "3409005"
		Me.Header1Pkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.Header1Pkt_Y.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.Header1Pkt_Y.Name = "Header1Pkt_Y"
		Me.Header1Pkt_Y.NewLine = False
		'
		'Header1Pkt_X
		'
		Me.Header1Pkt_X.Enabled = False
		Me.Header1Pkt_X.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Header1Pkt_X.Label = "5725548"
		Me.Header1Pkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.Header1Pkt_X.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.Header1Pkt_X.Name = "Header1Pkt_X"
		Me.Header1Pkt_X.NewLine = False
		'
		'Item1
		'
		Me.Item1.Enabled = False
		Me.Item1.Height = 8
		Me.Item1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item1.Name = "Item1"
		'
		'cmdPNR_2
		'
		Me.cmdPNR_2.ButtonLike = True
		Me.cmdPNR_2.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
		Me.cmdPNR_2.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
		Me.cmdPNR_2.Height = 20
		Me.cmdPNR_2.ItemWidth = 68
		Me.cmdPNR_2.LabelDrawShortcuts = True
		Me.cmdPNR_2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
		Me.cmdPNR_2.LabelShortcutBackColor = System.Drawing.Color.Black
		Me.cmdPNR_2.LabelShortcutForeColor = System.Drawing.Color.White
		Me.cmdPNR_2.LabelWidth = 0
		Me.cmdPNR_2.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.cmdPNR_2.Name = "cmdPNR_2"
		Me.cmdPNR_2.Rechtsklick_möglich = False
		Me.cmdPNR_2.Style = CType(4, Renvaren.Controls.DetailView.RenvarenItemStyle)
		Me.cmdPNR_2.Text = "Pkt M"
		Me.cmdPNR_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.cmdPNR_2.TextDrawShortcuts = True
		Me.cmdPNR_2.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
		Me.cmdPNR_2.TextShortcutBackColor = System.Drawing.Color.Black
		Me.cmdPNR_2.TextShortcutForeColor = System.Drawing.Color.White
		'
		'txtPNR_2
		'
		Me.txtPNR_2.Beschreibung_OnScreen_Tastatur = "PNR Bogenmitte:"
		Me.txtPNR_2.Disto_unterstützt = False
		Me.txtPNR_2.Height = 19
		Me.txtPNR_2.ist_PNR_Feld = True
		Me.txtPNR_2.ItemWidth = 145
		Me.txtPNR_2.Label = "-"
		Me.txtPNR_2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtPNR_2.LabelDrawShortcuts = True
		Me.txtPNR_2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.txtPNR_2.LabelShortcutBackColor = System.Drawing.Color.Transparent
		Me.txtPNR_2.LabelShortcutForeColor = System.Drawing.Color.Red
		Me.txtPNR_2.LabelWidth = 0
		Me.txtPNR_2.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.txtPNR_2.MaxLength = 18
		Me.txtPNR_2.Name = "txtPNR_2"
		Me.txtPNR_2.NewLine = False
		Me.txtPNR_2.PNR_AltNeu_Einfärbung = True
		Me.txtPNR_2.Style = CType(4, Renvaren.Controls.DetailView.RenvarenItemStyle)
		Me.txtPNR_2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'Item2_XY
		'
		Me.Item2_XY.Enabled = False
		Me.Item2_XY.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item2_XY.ItemWidth = 0
		Me.Item2_XY.Name = "Item2_XY"
		Me.Item2_XY.NewLine = False
		Me.Item2_XY.Visible = False
		'
		'Header2Pkt_Y
		'
		Me.Header2Pkt_Y.Enabled = False
		Me.Header2Pkt_Y.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Header2Pkt_Y.Label = "3409005"
		Me.Header2Pkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.Header2Pkt_Y.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.Header2Pkt_Y.Name = "Header2Pkt_Y"
		Me.Header2Pkt_Y.NewLine = False
		'
		'Header2Pkt_X
		'
		Me.Header2Pkt_X.Enabled = False
		Me.Header2Pkt_X.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Header2Pkt_X.Label = "5725548"
		Me.Header2Pkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.Header2Pkt_X.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.Header2Pkt_X.Name = "Header2Pkt_X"
		Me.Header2Pkt_X.NewLine = False
		'
		'Item2
		'
		Me.Item2.Enabled = False
		Me.Item2.Height = 8
		Me.Item2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item2.Name = "Item2"
		'
		'cmdPNR_3
		'
		Me.cmdPNR_3.ButtonLike = True
		Me.cmdPNR_3.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
		Me.cmdPNR_3.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
		Me.cmdPNR_3.Height = 20
		Me.cmdPNR_3.ItemWidth = 68
		Me.cmdPNR_3.LabelDrawShortcuts = True
		Me.cmdPNR_3.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
		Me.cmdPNR_3.LabelShortcutBackColor = System.Drawing.Color.Black
		Me.cmdPNR_3.LabelShortcutForeColor = System.Drawing.Color.White
		Me.cmdPNR_3.LabelWidth = 0
		Me.cmdPNR_3.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.cmdPNR_3.Name = "cmdPNR_3"
		Me.cmdPNR_3.Rechtsklick_möglich = False
		Me.cmdPNR_3.Style = CType(4, Renvaren.Controls.DetailView.RenvarenItemStyle)
		Me.cmdPNR_3.Text = "Pkt BE"
		Me.cmdPNR_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.cmdPNR_3.TextDrawShortcuts = True
		Me.cmdPNR_3.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
		Me.cmdPNR_3.TextShortcutBackColor = System.Drawing.Color.Black
		Me.cmdPNR_3.TextShortcutForeColor = System.Drawing.Color.White
		'
		'txtPNR_3
		'
		Me.txtPNR_3.Beschreibung_OnScreen_Tastatur = "PNR Bogenende:"
		Me.txtPNR_3.Disto_unterstützt = False
		Me.txtPNR_3.Height = 19
		Me.txtPNR_3.ist_PNR_Feld = True
		Me.txtPNR_3.ItemWidth = 145
		Me.txtPNR_3.Label = "-"
		Me.txtPNR_3.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtPNR_3.LabelDrawShortcuts = True
		Me.txtPNR_3.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.txtPNR_3.LabelShortcutBackColor = System.Drawing.Color.Transparent
		Me.txtPNR_3.LabelShortcutForeColor = System.Drawing.Color.Red
		Me.txtPNR_3.LabelWidth = 0
		Me.txtPNR_3.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.txtPNR_3.Name = "txtPNR_3"
		Me.txtPNR_3.NewLine = False
		Me.txtPNR_3.PNR_AltNeu_Einfärbung = True
		Me.txtPNR_3.Style = CType(4, Renvaren.Controls.DetailView.RenvarenItemStyle)
		Me.txtPNR_3.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'Item3_XY
		'
		Me.Item3_XY.Enabled = False
		Me.Item3_XY.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item3_XY.ItemWidth = 0
		Me.Item3_XY.Name = "Item3_XY"
		Me.Item3_XY.NewLine = False
		Me.Item3_XY.Visible = False
		'
		'Header3Pkt_Y
		'
		Me.Header3Pkt_Y.Enabled = False
		Me.Header3Pkt_Y.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Header3Pkt_Y.Label = "3409005"
		Me.Header3Pkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.Header3Pkt_Y.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.Header3Pkt_Y.Name = "Header3Pkt_Y"
		Me.Header3Pkt_Y.NewLine = False
		'
		'Header3Pkt_X
		'
		Me.Header3Pkt_X.Enabled = False
		Me.Header3Pkt_X.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Header3Pkt_X.Label = "5725548"
		Me.Header3Pkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.Header3Pkt_X.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.Header3Pkt_X.Name = "Header3Pkt_X"
		Me.Header3Pkt_X.NewLine = False
		'
		'Item5
		'
		Me.Item5.Enabled = False
		Me.Item5.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item5.Name = "Item5"
		'
		'lbBogenlänge
		'
		Me.lbBogenlänge.Enabled = False
		Me.lbBogenlänge.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.lbBogenlänge.Label = "Bog.L.:"
		Me.lbBogenlänge.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.lbBogenlänge.LabelWidth = 45
		Me.lbBogenlänge.Name = "lbBogenlänge"
		Me.lbBogenlänge.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'lbR1
		'
		Me.lbR1.Enabled = False
		Me.lbR1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.lbR1.ItemWidth = 160
		Me.lbR1.Label = "R1:"
		Me.lbR1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.lbR1.LabelWidth = 45
		Me.lbR1.Name = "lbR1"
		Me.lbR1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'lbR2
		'
		Me.lbR2.Enabled = False
		Me.lbR2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.lbR2.ItemWidth = 160
		Me.lbR2.Label = "R2:"
		Me.lbR2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.lbR2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.lbR2.LabelWidth = 45
		Me.lbR2.Name = "lbR2"
		Me.lbR2.NewLine = False
		Me.lbR2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'Item10
		'
		Me.Item10.Enabled = False
		Me.Item10.Name = "Item10"
		'
		'cmdSeiteWechseln
		'
		Me.cmdSeiteWechseln.ButtonLike = True
		Me.cmdSeiteWechseln.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
		Me.cmdSeiteWechseln.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
		Me.cmdSeiteWechseln.Height = 20
		Me.cmdSeiteWechseln.Label = "-"
		Me.cmdSeiteWechseln.LabelDrawShortcuts = True
		Me.cmdSeiteWechseln.LabelShortcutBackColor = System.Drawing.Color.Black
		Me.cmdSeiteWechseln.LabelShortcutForeColor = System.Drawing.Color.White
		Me.cmdSeiteWechseln.LabelWidth = 0
		Me.cmdSeiteWechseln.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.cmdSeiteWechseln.Name = "cmdSeiteWechseln"
		Me.cmdSeiteWechseln.Rechtsklick_möglich = False
		Me.cmdSeiteWechseln.Text = "&zur Neupunktseite wechseln"
		Me.cmdSeiteWechseln.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.cmdSeiteWechseln.TextDrawShortcuts = True
		Me.cmdSeiteWechseln.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.cmdSeiteWechseln.TextShortcutBackColor = System.Drawing.Color.Transparent
		Me.cmdSeiteWechseln.TextShortcutForeColor = System.Drawing.Color.Red
		'
		'ItemPageBreak1
		'
		Me.ItemPageBreak1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.ItemPageBreak1.Name = "ItemPageBreak1"
		Me.ItemPageBreak1.Text = "     &Altpunkte"
		Me.ItemPageBreak1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'HeaderNeupunkte
		'
		Me.HeaderNeupunkte.Enabled = False
		Me.HeaderNeupunkte.Height = 0
		Me.HeaderNeupunkte.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.HeaderNeupunkte.Label = "       Kreisbogenberechnung"
		Me.HeaderNeupunkte.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.HeaderNeupunkte.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
		Me.HeaderNeupunkte.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.HeaderNeupunkte.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.HeaderNeupunkte.Name = "HeaderNeupunkte"
		Me.HeaderNeupunkte.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
		'
		'HeaderNeupunktposition
		'
		Me.HeaderNeupunktposition.Enabled = False
		Me.HeaderNeupunktposition.Height = 0
		Me.HeaderNeupunktposition.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.HeaderNeupunktposition.ItemWidth = 130
		Me.HeaderNeupunktposition.Label = "Neupunkte"
		Me.HeaderNeupunktposition.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
		Me.HeaderNeupunktposition.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.HeaderNeupunktposition.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
		Me.HeaderNeupunktposition.Name = "HeaderNeupunktposition"
		Me.HeaderNeupunktposition.NewLine = False
		Me.HeaderNeupunktposition.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
		'
		'ItemPicture_Speichern11
		'
		Me.ItemPicture_Speichern11.AutoTransparent = True
		Me.ItemPicture_Speichern11.Enabled = False
		Me.ItemPicture_Speichern11.freie_Positionierung = True
		Me.ItemPicture_Speichern11.Height = 0
		Me.ItemPicture_Speichern11.Image = CType(resources.GetObject("ItemPicture_Speichern11.Image"), System.Drawing.Bitmap)
		Me.ItemPicture_Speichern11.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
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
		Me.ItemPicture_Speichern12.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.ItemPicture_Speichern12.ItemWidth = 0
		Me.ItemPicture_Speichern12.LabelWidth = 0
		Me.ItemPicture_Speichern12.Name = "ItemPicture_Speichern12"
		Me.ItemPicture_Speichern12.NewLine = False
		Me.ItemPicture_Speichern12.Stretch_Image = True
		Me.ItemPicture_Speichern12.XY_Position_auf_Detailview = New System.Drawing.Rectangle(18, 0, 16, 16)
		'
		'Item6
		'
		Me.Item6.Enabled = False
		Me.Item6.Height = 4
		Me.Item6.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item6.Name = "Item6"
		'
		'cmbNeupunktArt
		'
		Me.cmbNeupunktArt.DropDownStyle = CType(1, Renvaren.Controls.DetailView.RenvarenComboBoxStyle)
		Me.cmbNeupunktArt.ItemBorder = CType(2, Renvaren.Controls.DetailView.ItemBorder)
		Me.cmbNeupunktArt.ItemWidth = 170
		Me.cmbNeupunktArt.Label = "Art:"
		Me.cmbNeupunktArt.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.cmbNeupunktArt.LabelDrawShortcuts = True
		Me.cmbNeupunktArt.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.cmbNeupunktArt.LabelShortcutBackColor = System.Drawing.Color.Black
		Me.cmbNeupunktArt.LabelShortcutForeColor = System.Drawing.Color.White
		Me.cmbNeupunktArt.LabelWidth = 26
		Me.cmbNeupunktArt.Name = "cmbNeupunktArt"
		Me.cmbNeupunktArt.SelectedIndex = 0
		Me.cmbNeupunktArt.StringData = New String() {"Neubestimmung", "Ignorieren"}
		Me.cmbNeupunktArt.Text = "Neubestimmung"
		Me.cmbNeupunktArt.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'Item3
		'
		Me.Item3.Enabled = False
		Me.Item3.Height = 4
		Me.Item3.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item3.Name = "Item3"
		'
		'txtAnzahlBogenpunkte
		'
		Me.txtAnzahlBogenpunkte.AllowNoneValue = True
		Me.txtAnzahlBogenpunkte.Beschreibung_OnScreen_Tastatur = "Anzahl Bogenpunkte:"
		Me.txtAnzahlBogenpunkte.Disto_unterstützt = False
		Me.txtAnzahlBogenpunkte.Increment = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtAnzahlBogenpunkte.ItemWidth = 170
		Me.txtAnzahlBogenpunkte.Label = "Anz. Bogenpunkte:"
		Me.txtAnzahlBogenpunkte.LabelDrawShortcuts = True
		Me.txtAnzahlBogenpunkte.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.txtAnzahlBogenpunkte.LabelShortcutBackColor = System.Drawing.Color.Transparent
		Me.txtAnzahlBogenpunkte.LabelShortcutForeColor = System.Drawing.Color.Red
		Me.txtAnzahlBogenpunkte.LabelWidth = 111
		Me.txtAnzahlBogenpunkte.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
		Me.txtAnzahlBogenpunkte.Name = "txtAnzahlBogenpunkte"
		Me.txtAnzahlBogenpunkte.NoneText = ""
		Me.txtAnzahlBogenpunkte.ShowArrows = False
		Me.txtAnzahlBogenpunkte.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtAnzahlBogenpunkte.UpDownAlign = CType(6, Renvaren.Controls.NumericUpDown.UpDownAlignment)
		'
		'txtBogenlänge
		'
		Me.txtBogenlänge.AllowNoneValue = True
		Me.txtBogenlänge.Beschreibung_OnScreen_Tastatur = "Bogenlänge:"
		Me.txtBogenlänge.DecimalPlaces = 3
		Me.txtBogenlänge.DisplayFormat = "{0:0.###}"
		Me.txtBogenlänge.Disto_unterstützt = True
		Me.txtBogenlänge.Increment = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtBogenlänge.ItemWidth = 160
		Me.txtBogenlänge.Label = "Bogenl.:"
		Me.txtBogenlänge.LabelDrawShortcuts = True
		Me.txtBogenlänge.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.txtBogenlänge.LabelShortcutBackColor = System.Drawing.Color.Transparent
		Me.txtBogenlänge.LabelShortcutForeColor = System.Drawing.Color.Red
		Me.txtBogenlänge.LabelWidth = 55
		Me.txtBogenlänge.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
		Me.txtBogenlänge.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
		Me.txtBogenlänge.Name = "txtBogenlänge"
		Me.txtBogenlänge.NewLine = False
		Me.txtBogenlänge.NoneText = ""
		Me.txtBogenlänge.ShowArrows = False
		Me.txtBogenlänge.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtBogenlänge.UpDownAlign = CType(6, Renvaren.Controls.NumericUpDown.UpDownAlignment)
		'
		'Item7
		'
		Me.Item7.Enabled = False
		Me.Item7.Height = 8
		Me.Item7.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item7.Name = "Item7"
		'
		'lbYXZ
		'
		Me.lbYXZ.Enabled = False
		Me.lbYXZ.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.lbYXZ.Label = "Y/X/Z:"
		Me.lbYXZ.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.lbYXZ.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.lbYXZ.LabelForeColor = System.Drawing.Color.DimGray
		Me.lbYXZ.LabelWidth = 45
		Me.lbYXZ.Name = "lbYXZ"
		Me.lbYXZ.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.lbYXZ.TextForeColor = System.Drawing.Color.DimGray
		Me.lbYXZ.Visible = False
		'
		'Item12
		'
		Me.Item12.Enabled = False
		Me.Item12.Height = 8
		Me.Item12.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item12.Name = "Item12"
		'
		'txtPNR_N
		'
		Me.txtPNR_N.AllowNoneValue = True
		Me.txtPNR_N.Beschreibung_OnScreen_Tastatur = "ab PNR:"
		Me.txtPNR_N.Disto_unterstützt = False
		Me.txtPNR_N.Increment = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtPNR_N.ItemWidth = 160
		Me.txtPNR_N.Label = "ab PNR:"
		Me.txtPNR_N.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtPNR_N.LabelDrawShortcuts = True
		Me.txtPNR_N.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.txtPNR_N.LabelShortcutBackColor = System.Drawing.Color.Transparent
		Me.txtPNR_N.LabelShortcutForeColor = System.Drawing.Color.Red
		Me.txtPNR_N.LabelWidth = 50
		Me.txtPNR_N.Maximum = New Decimal(New Integer() {1874919423, 2328306, 0, 0})
		Me.txtPNR_N.Name = "txtPNR_N"
		Me.txtPNR_N.NoneText = ""
		Me.txtPNR_N.ShowArrows = False
		Me.txtPNR_N.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtPNR_N.UpDownAlign = CType(6, Renvaren.Controls.NumericUpDown.UpDownAlignment)
		'
		'Item42
		'
		Me.Item42.Enabled = False
		Me.Item42.Height = 8
		Me.Item42.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item42.Name = "Item42"
		'
		'cmbOA
		'
		Me.cmbOA.DropDownStyle = CType(1, Renvaren.Controls.DetailView.RenvarenComboBoxStyle)
		Me.cmbOA.Height = 19
		Me.cmbOA.ItemBorder = CType(2, Renvaren.Controls.DetailView.ItemBorder)
		Me.cmbOA.ItemWidth = 160
		Me.cmbOA.Label = "OA:"
		Me.cmbOA.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.cmbOA.LabelDrawShortcuts = True
		Me.cmbOA.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.cmbOA.LabelShortcutBackColor = System.Drawing.Color.Black
		Me.cmbOA.LabelShortcutForeColor = System.Drawing.Color.White
		Me.cmbOA.LabelWidth = 50
		Me.cmbOA.Name = "cmbOA"
		Me.cmbOA.StringData = New String() {"", "LageFP", "GrenzPkt", "SicherPkt", "SonstVP", "BesGebP", "BesBWP", "BesTopP"}
		Me.cmbOA.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'txtSY
		'
		Me.txtSY.Beschreibung_OnScreen_Tastatur = "SY:"
		Me.txtSY.Disto_unterstützt = False
		Me.txtSY.Height = 21
		Me.txtSY.ist_PNR_Feld = False
		Me.txtSY.ItemWidth = 145
		Me.txtSY.Label = "SY:"
		Me.txtSY.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtSY.LabelDrawShortcuts = True
		Me.txtSY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.txtSY.LabelShortcutBackColor = System.Drawing.Color.Transparent
		Me.txtSY.LabelShortcutForeColor = System.Drawing.Color.Red
		Me.txtSY.LabelWidth = 50
		Me.txtSY.MaxLength = 8
		Me.txtSY.Name = "txtSY"
		Me.txtSY.PNR_AltNeu_Einfärbung = False
		Me.txtSY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'txtABM
		'
		Me.txtABM.AllowNoneValue = True
		Me.txtABM.Beschreibung_OnScreen_Tastatur = "ABM:"
		Me.txtABM.Disto_unterstützt = False
		Me.txtABM.Height = 19
		Me.txtABM.Increment = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtABM.ItemWidth = 140
		Me.txtABM.Label = "ABM:"
		Me.txtABM.LabelDrawShortcuts = True
		Me.txtABM.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.txtABM.LabelShortcutBackColor = System.Drawing.Color.Transparent
		Me.txtABM.LabelShortcutForeColor = System.Drawing.Color.Red
		Me.txtABM.LabelWidth = 45
		Me.txtABM.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
		Me.txtABM.Name = "txtABM"
		Me.txtABM.NewLine = False
		Me.txtABM.NoneText = ""
		Me.txtABM.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtABM.UpDownAlign = CType(6, Renvaren.Controls.NumericUpDown.UpDownAlignment)
		'
		'txtGST
		'
		Me.txtGST.AllowNoneValue = True
		Me.txtGST.Beschreibung_OnScreen_Tastatur = "GST:"
		Me.txtGST.Disto_unterstützt = False
		Me.txtGST.Height = 19
		Me.txtGST.Increment = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtGST.ItemWidth = 145
		Me.txtGST.Label = "GST:"
		Me.txtGST.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtGST.LabelDrawShortcuts = True
		Me.txtGST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.txtGST.LabelShortcutBackColor = System.Drawing.Color.Transparent
		Me.txtGST.LabelShortcutForeColor = System.Drawing.Color.Red
		Me.txtGST.LabelWidth = 50
		Me.txtGST.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
		Me.txtGST.Name = "txtGST"
		Me.txtGST.NoneText = ""
		Me.txtGST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtGST.UpDownAlign = CType(6, Renvaren.Controls.NumericUpDown.UpDownAlignment)
		'
		'txtDES
		'
		Me.txtDES.AllowNoneValue = True
		Me.txtDES.Beschreibung_OnScreen_Tastatur = "DES:"
		Me.txtDES.Disto_unterstützt = False
		Me.txtDES.Height = 19
		Me.txtDES.Increment = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDES.ItemWidth = 140
		Me.txtDES.Label = "DES:"
		Me.txtDES.LabelDrawShortcuts = True
		Me.txtDES.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.txtDES.LabelShortcutBackColor = System.Drawing.Color.Transparent
		Me.txtDES.LabelShortcutForeColor = System.Drawing.Color.Red
		Me.txtDES.LabelWidth = 45
		Me.txtDES.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
		Me.txtDES.Name = "txtDES"
		Me.txtDES.NewLine = False
		Me.txtDES.NoneText = ""
		Me.txtDES.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtDES.UpDownAlign = CType(6, Renvaren.Controls.NumericUpDown.UpDownAlignment)
		'
		'txtKST
		'
		Me.txtKST.AllowNoneValue = True
		Me.txtKST.Beschreibung_OnScreen_Tastatur = "KST:"
		Me.txtKST.Disto_unterstützt = False
		Me.txtKST.Height = 19
		Me.txtKST.Increment = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtKST.ItemWidth = 145
		Me.txtKST.Label = "KST:"
		Me.txtKST.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtKST.LabelDrawShortcuts = True
		Me.txtKST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.txtKST.LabelShortcutBackColor = System.Drawing.Color.Transparent
		Me.txtKST.LabelShortcutForeColor = System.Drawing.Color.Red
		Me.txtKST.LabelWidth = 50
		Me.txtKST.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
		Me.txtKST.Name = "txtKST"
		Me.txtKST.NoneText = ""
		Me.txtKST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.txtKST.UpDownAlign = CType(6, Renvaren.Controls.NumericUpDown.UpDownAlignment)
		'
		'Item11
		'
		Me.Item11.Enabled = False
		Me.Item11.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
		Me.Item11.Name = "Item11"
		'
		'ItemPageBreak2
		'
		Me.ItemPageBreak2.Name = "ItemPageBreak2"
		Me.ItemPageBreak2.Text = "     &Neupunkte"
		Me.ItemPageBreak2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		'
		'cmdAbbrechen
		'
		Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
		Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
		Me.cmdAbbrechen.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
		Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
		Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
		Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
		Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
		Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
		Me.cmdAbbrechen.ImageAlignment = CType(3, Renvaren.Controls.OutlookControls.Alignment)
		Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
		Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
		Me.cmdAbbrechen.Location = New System.Drawing.Point(228, 178)
		Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(20, 20)
		Me.cmdAbbrechen.Name = "cmdAbbrechen"
		Me.cmdAbbrechen.Rechtsklick_möglich = False
		Me.cmdAbbrechen.Size = New System.Drawing.Size(89, 28)
		Me.cmdAbbrechen.TabIndex = 77
		Me.cmdAbbrechen.Text = "   Abbrechen"
		Me.cmdAbbrechen.Visible = False
		Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.Silver
		Me.cmdOK.BorderColor = System.Drawing.Color.Black
		Me.cmdOK.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
		Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
		Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
		Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
		Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
		Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
		Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
		Me.cmdOK.ImageAlignment = CType(3, Renvaren.Controls.OutlookControls.Alignment)
		Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
		Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
		Me.cmdOK.Location = New System.Drawing.Point(133, 178)
		Me.cmdOK.MaxStretchImageSize = New System.Drawing.Size(20, 20)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Rechtsklick_möglich = False
		Me.cmdOK.Size = New System.Drawing.Size(89, 28)
		Me.cmdOK.TabIndex = 76
		Me.cmdOK.Text = "   Speichern"
		Me.cmdOK.Visible = False
		Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
		'
		'frmBogenberechnung
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.AutoScroll = True
		Me.ClientSize = New System.Drawing.Size(320, 240)
		Me.ControlBox = False
		Me.Controls.Add(Me.cmdAbbrechen)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.DetailView1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmBogenberechnung"
		Me.Text = "frmBogenberechnung"
		CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
