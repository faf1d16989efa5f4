Partial Class frmKreis_Geraden_Schnitt
    Inherits MideVo_Controls.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKreis_Geraden_Schnitt))
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.HeaderTitel2 = New Renvaren.Controls.DetailView.Item()
        Me.ItemPicture_Speichern1 = New ItemPicture_MideVo()
        Me.ItemPicture_Speichern2 = New ItemPicture_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.cmdPNR_1 = New ItemLink_MideVo()
        Me.txtPNR_1 = New ItemTextBox_MideVo()
        Me.Item1_XY = New Renvaren.Controls.DetailView.Item()
        Me.Header1Pkt_Y = New Renvaren.Controls.DetailView.Item()
        Me.Header1Pkt_X = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.cmdPNR_2 = New ItemLink_MideVo()
        Me.txtPNR_2 = New ItemTextBox_MideVo()
        Me.Item2_XY = New Renvaren.Controls.DetailView.Item()
        Me.Header2Pkt_Y = New Renvaren.Controls.DetailView.Item()
        Me.Header2Pkt_X = New Renvaren.Controls.DetailView.Item()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdPNR_3 = New ItemLink_MideVo()
        Me.txtPNR_3 = New ItemTextBox_MideVo()
        Me.Item3_XY = New Renvaren.Controls.DetailView.Item()
        Me.Header3Pkt_Y = New Renvaren.Controls.DetailView.Item()
        Me.Header3Pkt_X = New Renvaren.Controls.DetailView.Item()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.lbS_1_2 = New Renvaren.Controls.DetailView.Item()
        Me.lbDY = New Renvaren.Controls.DetailView.Item()
        Me.lbDX = New Renvaren.Controls.DetailView.Item()
        Me.Item10 = New Renvaren.Controls.DetailView.Item()
        Me.cmdSeiteWechseln = New ItemLink_MideVo()
        Me.ItemPageBreak1 = New ItemPageBreak_MideVo()
        Me.HeaderNeupunkte = New Renvaren.Controls.DetailView.Item()
        Me.cmdNeupunktposition = New ItemLink_MideVo()
        Me.ItemPicture_Speichern11 = New ItemPicture_MideVo()
        Me.ItemPicture_Speichern12 = New ItemPicture_MideVo()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.cmbNeupunktArt_Dummy = New ItemCombobox_MideVo()
        Me.cmbNeupunktArt = New ItemCombobox_MideVo()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.txtRaute1 = New ItemNumeric_MideVo()
        Me.txtRadius = New ItemNumeric_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.lbYX = New Renvaren.Controls.DetailView.Item()
        Me.lbZ = New Renvaren.Controls.DetailView.Item()
        Me.Item12 = New Renvaren.Controls.DetailView.Item()
        Me.cmdPNR_N = New ItemLink_MideVo()
        Me.txtPNR_N = New ItemTextBox_MideVo()
        Me.Item14 = New Renvaren.Controls.DetailView.Item()
        Me.txtSY = New ItemTextBox_MideVo()
        Me.txtABM = New ItemNumeric_MideVo()
        Me.Item15 = New Renvaren.Controls.DetailView.Item()
        Me.txtGST = New ItemNumeric_MideVo()
        Me.txtDES = New ItemNumeric_MideVo()
        Me.Item16 = New Renvaren.Controls.DetailView.Item()
        Me.txtKST = New ItemNumeric_MideVo()
        Me.cmbOA = New ItemCombobox_MideVo()
        Me.ItemPageBreak2 = New ItemPageBreak_MideVo()
        Me.cmdLöschen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdHinzu = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdRechtsNeu = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdLinksNeu = New MideVo_Controls.ImageButton_MideVo()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.txtMittelung_PNR = New ItemTextBox_MideVo()
        Me.Item9 = New Renvaren.Controls.DetailView.Item()
        Me.txtMittelung_DY = New ItemTextBox_MideVo()
        Me.txtMittelung_DX = New ItemTextBox_MideVo()
        Me.txtMittelung_DZ = New ItemTextBox_MideVo()
        Me.Item13 = New Renvaren.Controls.DetailView.Item()
        Me.cmbMittel_Auswahl = New ItemCombobox_MideVo()
        CType(Me.cmdLöschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHinzu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdRechtsNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLinksNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BackColor = System.Drawing.SystemColors.Window
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.LightGray, Renvaren.Controls.DetailView.FillDirection.TopToBottom)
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
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.lbS_1_2)
        Me.DetailView1.Items.Add(Me.lbDY)
        Me.DetailView1.Items.Add(Me.lbDX)
        Me.DetailView1.Items.Add(Me.Item10)
        Me.DetailView1.Items.Add(Me.cmdSeiteWechseln)
        Me.DetailView1.Items.Add(Me.ItemPageBreak1)
        Me.DetailView1.Items.Add(Me.HeaderNeupunkte)
        Me.DetailView1.Items.Add(Me.cmdNeupunktposition)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern11)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern12)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.cmbNeupunktArt_Dummy)
        Me.DetailView1.Items.Add(Me.cmbNeupunktArt)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.txtRaute1)
        Me.DetailView1.Items.Add(Me.txtRadius)
        Me.DetailView1.Items.Add(Me.Item7)
        Me.DetailView1.Items.Add(Me.lbYX)
        Me.DetailView1.Items.Add(Me.lbZ)
        Me.DetailView1.Items.Add(Me.Item12)
        Me.DetailView1.Items.Add(Me.cmdPNR_N)
        Me.DetailView1.Items.Add(Me.txtPNR_N)
        Me.DetailView1.Items.Add(Me.Item14)
        Me.DetailView1.Items.Add(Me.txtSY)
        Me.DetailView1.Items.Add(Me.txtABM)
        Me.DetailView1.Items.Add(Me.Item15)
        Me.DetailView1.Items.Add(Me.txtGST)
        Me.DetailView1.Items.Add(Me.txtDES)
        Me.DetailView1.Items.Add(Me.Item16)
        Me.DetailView1.Items.Add(Me.txtKST)
        Me.DetailView1.Items.Add(Me.cmbOA)
        Me.DetailView1.Items.Add(Me.ItemPageBreak2)
        Me.DetailView1.LabelWidth = 49
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagerHeight = 28
        Me.DetailView1.PagesNoPrefix = False
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.Tabs
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'HeaderTitel
        '
        Me.HeaderTitel.Enabled = False
        Me.HeaderTitel.Height = 0
        Me.HeaderTitel.ItemBorder = CType(0, Short)
        Me.HeaderTitel.Label = "        Schnitt, Gerade-Kreis"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header1
        Me.HeaderTitel.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderTitel2
        '
        Me.HeaderTitel2.Enabled = False
        Me.HeaderTitel2.Height = 0
        Me.HeaderTitel2.ItemBorder = CType(0, Short)
        Me.HeaderTitel2.ItemWidth = 130
        Me.HeaderTitel2.Label = "Altpunkte"
        Me.HeaderTitel2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderTitel2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderTitel2.Name = "HeaderTitel2"
        Me.HeaderTitel2.NewLine = False
        Me.HeaderTitel2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header1
        '
        'ItemPicture_Speichern1
        '
        Me.ItemPicture_Speichern1.AutoTransparent = True
        Me.ItemPicture_Speichern1.Enabled = False
        Me.ItemPicture_Speichern1.freie_Positionierung = True
        Me.ItemPicture_Speichern1.Height = 0
        Me.ItemPicture_Speichern1.Image = CType(resources.GetObject("ItemPicture_Speichern1.Image"), System.Drawing.Bitmap)
        Me.ItemPicture_Speichern1.ItemBorder = CType(0, Short)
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
        Me.ItemPicture_Speichern2.ItemBorder = CType(0, Short)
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
        Me.Item4.ItemBorder = CType(0, Short)
        Me.Item4.Name = "Item4"
        '
        'cmdPNR_1
        '
        Me.cmdPNR_1.ButtonLike = True
        Me.cmdPNR_1.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.TopToBottom)
        Me.cmdPNR_1.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.TopToBottom)
        Me.cmdPNR_1.Height = 20
        Me.cmdPNR_1.ItemBorder = CType(0, Short)
        Me.cmdPNR_1.ItemWidth = 68
        Me.cmdPNR_1.LabelDrawShortcuts = True
        Me.cmdPNR_1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cmdPNR_1.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_1.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdPNR_1.LabelWidth = 0
        Me.cmdPNR_1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmdPNR_1.Name = "cmdPNR_1"
        Me.cmdPNR_1.Rechtsklick_möglich = False
        Me.cmdPNR_1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label1
        Me.cmdPNR_1.Text = "Pkt 1"
        Me.cmdPNR_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPNR_1.TextDrawShortcuts = True
        Me.cmdPNR_1.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPNR_1.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_1.TextShortcutForeColor = System.Drawing.Color.White
        '
        'txtPNR_1
        '
        Me.txtPNR_1.Beschreibung_OnScreen_Tastatur = "PNR 1:"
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
        Me.txtPNR_1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPNR_1.MaxLength = 18
        Me.txtPNR_1.Name = "txtPNR_1"
        Me.txtPNR_1.NewLine = False
        Me.txtPNR_1.PNR_AltNeu_Einfärbung = True
        Me.txtPNR_1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label1
        Me.txtPNR_1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item1_XY
        '
        Me.Item1_XY.Enabled = False
        Me.Item1_XY.ItemBorder = CType(0, Short)
        Me.Item1_XY.ItemWidth = 0
        Me.Item1_XY.Name = "Item1_XY"
        Me.Item1_XY.NewLine = False
        Me.Item1_XY.Visible = False
        '
        'Header1Pkt_Y
        '
        Me.Header1Pkt_Y.Enabled = False
        Me.Header1Pkt_Y.ItemBorder = CType(0, Short)
        Me.Header1Pkt_Y.Label = "3409005"
        Me.Header1Pkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header1Pkt_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header1Pkt_Y.Name = "Header1Pkt_Y"
        Me.Header1Pkt_Y.NewLine = False
        '
        'Header1Pkt_X
        '
        Me.Header1Pkt_X.Enabled = False
        Me.Header1Pkt_X.ItemBorder = CType(0, Short)
        Me.Header1Pkt_X.Label = "5725548"
        Me.Header1Pkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header1Pkt_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header1Pkt_X.Name = "Header1Pkt_X"
        Me.Header1Pkt_X.NewLine = False
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 8
        Me.Item1.ItemBorder = CType(0, Short)
        Me.Item1.Name = "Item1"
        '
        'cmdPNR_2
        '
        Me.cmdPNR_2.ButtonLike = True
        Me.cmdPNR_2.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.TopToBottom)
        Me.cmdPNR_2.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.TopToBottom)
        Me.cmdPNR_2.Height = 20
        Me.cmdPNR_2.ItemBorder = CType(0, Short)
        Me.cmdPNR_2.ItemWidth = 68
        Me.cmdPNR_2.LabelDrawShortcuts = True
        Me.cmdPNR_2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cmdPNR_2.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_2.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdPNR_2.LabelWidth = 0
        Me.cmdPNR_2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmdPNR_2.Name = "cmdPNR_2"
        Me.cmdPNR_2.Rechtsklick_möglich = False
        Me.cmdPNR_2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label1
        Me.cmdPNR_2.Text = "Pkt 2"
        Me.cmdPNR_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPNR_2.TextDrawShortcuts = True
        Me.cmdPNR_2.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPNR_2.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_2.TextShortcutForeColor = System.Drawing.Color.White
        '
        'txtPNR_2
        '
        Me.txtPNR_2.Beschreibung_OnScreen_Tastatur = "PNR 2:"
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
        Me.txtPNR_2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPNR_2.MaxLength = 18
        Me.txtPNR_2.Name = "txtPNR_2"
        Me.txtPNR_2.NewLine = False
        Me.txtPNR_2.PNR_AltNeu_Einfärbung = True
        Me.txtPNR_2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label1
        Me.txtPNR_2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item2_XY
        '
        Me.Item2_XY.Enabled = False
        Me.Item2_XY.ItemBorder = CType(0, Short)
        Me.Item2_XY.ItemWidth = 0
        Me.Item2_XY.Name = "Item2_XY"
        Me.Item2_XY.NewLine = False
        Me.Item2_XY.Visible = False
        '
        'Header2Pkt_Y
        '
        Me.Header2Pkt_Y.Enabled = False
        Me.Header2Pkt_Y.ItemBorder = CType(0, Short)
        Me.Header2Pkt_Y.Label = "3409005"
        Me.Header2Pkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header2Pkt_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header2Pkt_Y.Name = "Header2Pkt_Y"
        Me.Header2Pkt_Y.NewLine = False
        '
        'Header2Pkt_X
        '
        Me.Header2Pkt_X.Enabled = False
        Me.Header2Pkt_X.ItemBorder = CType(0, Short)
        Me.Header2Pkt_X.Label = "5725548"
        Me.Header2Pkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header2Pkt_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header2Pkt_X.Name = "Header2Pkt_X"
        Me.Header2Pkt_X.NewLine = False
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 8
        Me.Item2.ItemBorder = CType(0, Short)
        Me.Item2.Name = "Item2"
        '
        'cmdPNR_3
        '
        Me.cmdPNR_3.ButtonLike = True
        Me.cmdPNR_3.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.TopToBottom)
        Me.cmdPNR_3.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.TopToBottom)
        Me.cmdPNR_3.Height = 20
        Me.cmdPNR_3.ItemBorder = CType(0, Short)
        Me.cmdPNR_3.ItemWidth = 68
        Me.cmdPNR_3.LabelDrawShortcuts = True
        Me.cmdPNR_3.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cmdPNR_3.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_3.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdPNR_3.LabelWidth = 0
        Me.cmdPNR_3.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmdPNR_3.Name = "cmdPNR_3"
        Me.cmdPNR_3.Rechtsklick_möglich = False
        Me.cmdPNR_3.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label1
        Me.cmdPNR_3.Text = "Pkt KM"
        Me.cmdPNR_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPNR_3.TextDrawShortcuts = True
        Me.cmdPNR_3.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPNR_3.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_3.TextShortcutForeColor = System.Drawing.Color.White
        '
        'txtPNR_3
        '
        Me.txtPNR_3.Beschreibung_OnScreen_Tastatur = "PNR Kreismitte:"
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
        Me.txtPNR_3.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPNR_3.MaxLength = 18
        Me.txtPNR_3.Name = "txtPNR_3"
        Me.txtPNR_3.NewLine = False
        Me.txtPNR_3.PNR_AltNeu_Einfärbung = True
        Me.txtPNR_3.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label1
        Me.txtPNR_3.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item3_XY
        '
        Me.Item3_XY.Enabled = False
        Me.Item3_XY.ItemBorder = CType(0, Short)
        Me.Item3_XY.ItemWidth = 0
        Me.Item3_XY.Name = "Item3_XY"
        Me.Item3_XY.NewLine = False
        Me.Item3_XY.Visible = False
        '
        'Header3Pkt_Y
        '
        Me.Header3Pkt_Y.Enabled = False
        Me.Header3Pkt_Y.ItemBorder = CType(0, Short)
        Me.Header3Pkt_Y.Label = "3409005"
        Me.Header3Pkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header3Pkt_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header3Pkt_Y.Name = "Header3Pkt_Y"
        Me.Header3Pkt_Y.NewLine = False
        '
        'Header3Pkt_X
        '
        Me.Header3Pkt_X.Enabled = False
        Me.Header3Pkt_X.ItemBorder = CType(0, Short)
        Me.Header3Pkt_X.Label = "5725548"
        Me.Header3Pkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header3Pkt_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header3Pkt_X.Name = "Header3Pkt_X"
        Me.Header3Pkt_X.NewLine = False
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.ItemBorder = CType(0, Short)
        Me.Item3.Name = "Item3"
        '
        'lbS_1_2
        '
        Me.lbS_1_2.Enabled = False
        Me.lbS_1_2.ItemBorder = CType(0, Short)
        Me.lbS_1_2.Label = "S1-2:"
        Me.lbS_1_2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbS_1_2.LabelWidth = 45
        Me.lbS_1_2.Name = "lbS_1_2"
        Me.lbS_1_2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'lbDY
        '
        Me.lbDY.Enabled = False
        Me.lbDY.ItemBorder = CType(0, Short)
        Me.lbDY.ItemWidth = 140
        Me.lbDY.Label = "ΔY:"
        Me.lbDY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbDY.LabelWidth = 45
        Me.lbDY.Name = "lbDY"
        Me.lbDY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'lbDX
        '
        Me.lbDX.Enabled = False
        Me.lbDX.ItemBorder = CType(0, Short)
        Me.lbDX.ItemWidth = 140
        Me.lbDX.Label = "ΔX:"
        Me.lbDX.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbDX.LabelWidth = 45
        Me.lbDX.Name = "lbDX"
        Me.lbDX.NewLine = False
        Me.lbDX.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item10
        '
        Me.Item10.Enabled = False
        Me.Item10.Name = "Item10"
        '
        'cmdSeiteWechseln
        '
        Me.cmdSeiteWechseln.ButtonLike = True
        Me.cmdSeiteWechseln.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.TopToBottom)
        Me.cmdSeiteWechseln.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.TopToBottom)
        Me.cmdSeiteWechseln.Height = 20
        Me.cmdSeiteWechseln.ItemBorder = CType(0, Short)
        Me.cmdSeiteWechseln.Label = "-"
        Me.cmdSeiteWechseln.LabelDrawShortcuts = True
        Me.cmdSeiteWechseln.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdSeiteWechseln.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdSeiteWechseln.LabelWidth = 0
        Me.cmdSeiteWechseln.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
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
        Me.ItemPageBreak1.Text = "    &Altpunkte"
        Me.ItemPageBreak1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderNeupunkte
        '
        Me.HeaderNeupunkte.Enabled = False
        Me.HeaderNeupunkte.Height = 0
        Me.HeaderNeupunkte.ItemBorder = CType(0, Short)
        Me.HeaderNeupunkte.Label = "        Schnitt, Gerade-Kreis"
        Me.HeaderNeupunkte.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderNeupunkte.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderNeupunkte.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderNeupunkte.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderNeupunkte.Name = "HeaderNeupunkte"
        Me.HeaderNeupunkte.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header1
        '
        'cmdNeupunktposition
        '
        Me.cmdNeupunktposition.ButtonLike = True
        Me.cmdNeupunktposition.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.TopToBottom)
        Me.cmdNeupunktposition.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(159, Byte), Integer)), System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(109, Byte), Integer)), 50, 50, Renvaren.Drawing.FillDirection.LeftToRight)
        Me.cmdNeupunktposition.ItemBorder = CType(0, Short)
        Me.cmdNeupunktposition.ItemWidth = 140
        Me.cmdNeupunktposition.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.cmdNeupunktposition.LabelDrawShortcuts = True
        Me.cmdNeupunktposition.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdNeupunktposition.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdNeupunktposition.LabelWidth = 0
        Me.cmdNeupunktposition.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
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
        Me.ItemPicture_Speichern11.ItemBorder = CType(0, Short)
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
        Me.ItemPicture_Speichern12.ItemBorder = CType(0, Short)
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
        Me.Item6.ItemBorder = CType(0, Short)
        Me.Item6.Name = "Item6"
        '
        'cmbNeupunktArt_Dummy
        '
        Me.cmbNeupunktArt_Dummy.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.List
        Me.cmbNeupunktArt_Dummy.Enabled = False
        Me.cmbNeupunktArt_Dummy.ItemBorder = CType(2, Short)
        Me.cmbNeupunktArt_Dummy.ItemWidth = 225
        Me.cmbNeupunktArt_Dummy.Label = "Punkt&Code:"
        Me.cmbNeupunktArt_Dummy.LabelDrawShortcuts = True
        Me.cmbNeupunktArt_Dummy.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbNeupunktArt_Dummy.LabelForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.cmbNeupunktArt_Dummy.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbNeupunktArt_Dummy.LabelShortcutForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.cmbNeupunktArt_Dummy.LabelWidth = 80
        Me.cmbNeupunktArt_Dummy.Name = "cmbNeupunktArt_Dummy"
        Me.cmbNeupunktArt_Dummy.SelectedIndex = 0
        Me.cmbNeupunktArt_Dummy.StringData = New String() {"Neubestimmung"}
        Me.cmbNeupunktArt_Dummy.Text = "Neubestimmung"
        Me.cmbNeupunktArt_Dummy.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'cmbNeupunktArt
        '
        Me.cmbNeupunktArt.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.List
        Me.cmbNeupunktArt.ItemBorder = CType(2, Short)
        Me.cmbNeupunktArt.ItemWidth = 225
        Me.cmbNeupunktArt.Label = "Punkt&Code:"
        Me.cmbNeupunktArt.LabelDrawShortcuts = True
        Me.cmbNeupunktArt.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbNeupunktArt.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbNeupunktArt.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbNeupunktArt.LabelWidth = 80
        Me.cmbNeupunktArt.Name = "cmbNeupunktArt"
        Me.cmbNeupunktArt.SelectedIndex = 0
        Me.cmbNeupunktArt.StringData = New String() {"Neubestimmung", "Ignorieren"}
        Me.cmbNeupunktArt.Text = "Neubestimmung"
        Me.cmbNeupunktArt.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmbNeupunktArt.Visible = False
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 4
        Me.Item5.ItemBorder = CType(0, Short)
        Me.Item5.Name = "Item5"
        '
        'txtRaute1
        '
        Me.txtRaute1.AllowNoneValue = True
        Me.txtRaute1.Beschreibung_OnScreen_Tastatur = "#1:"
        Me.txtRaute1.DecimalPlaces = CType(3, Short)
        Me.txtRaute1.DisplayFormat = "{0:0.###}"
        Me.txtRaute1.Disto_unterstützt = True
        Me.txtRaute1.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRaute1.ItemWidth = 160
        Me.txtRaute1.Label = "#1:"
        Me.txtRaute1.LabelDrawShortcuts = True
        Me.txtRaute1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtRaute1.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtRaute1.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtRaute1.LabelWidth = 45
        Me.txtRaute1.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtRaute1.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtRaute1.Name = "txtRaute1"
        Me.txtRaute1.NoneText = ""
        Me.txtRaute1.ShowArrows = False
        Me.txtRaute1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtRaute1.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'txtRadius
        '
        Me.txtRadius.AllowNoneValue = True
        Me.txtRadius.Beschreibung_OnScreen_Tastatur = "Radius:"
        Me.txtRadius.DecimalPlaces = CType(3, Short)
        Me.txtRadius.DisplayFormat = "{0:0.###}"
        Me.txtRadius.Disto_unterstützt = True
        Me.txtRadius.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRadius.ItemWidth = 160
        Me.txtRadius.Label = "Radius:"
        Me.txtRadius.LabelDrawShortcuts = True
        Me.txtRadius.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtRadius.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtRadius.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtRadius.LabelWidth = 50
        Me.txtRadius.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtRadius.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtRadius.Name = "txtRadius"
        Me.txtRadius.NewLine = False
        Me.txtRadius.NoneText = ""
        Me.txtRadius.ShowArrows = False
        Me.txtRadius.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtRadius.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 4
        Me.Item7.ItemBorder = CType(0, Short)
        Me.Item7.Name = "Item7"
        '
        'lbYX
        '
        Me.lbYX.Enabled = False
        Me.lbYX.ItemBorder = CType(0, Short)
        Me.lbYX.Label = "Y/X:"
        Me.lbYX.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbYX.LabelForeColor = System.Drawing.Color.DimGray
        Me.lbYX.LabelWidth = 45
        Me.lbYX.Name = "lbYX"
        Me.lbYX.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lbYX.TextForeColor = System.Drawing.Color.DimGray
        '
        'lbZ
        '
        Me.lbZ.Enabled = False
        Me.lbZ.ItemBorder = CType(0, Short)
        Me.lbZ.Label = "Z:"
        Me.lbZ.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbZ.LabelForeColor = System.Drawing.Color.DimGray
        Me.lbZ.LabelWidth = 45
        Me.lbZ.Name = "lbZ"
        Me.lbZ.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lbZ.TextForeColor = System.Drawing.Color.DimGray
        '
        'Item12
        '
        Me.Item12.Enabled = False
        Me.Item12.Height = 4
        Me.Item12.ItemBorder = CType(0, Short)
        Me.Item12.Name = "Item12"
        '
        'cmdPNR_N
        '
        Me.cmdPNR_N.ButtonLike = True
        Me.cmdPNR_N.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.TopToBottom)
        Me.cmdPNR_N.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.TopToBottom)
        Me.cmdPNR_N.ItemBorder = CType(0, Short)
        Me.cmdPNR_N.ItemWidth = 68
        Me.cmdPNR_N.LabelDrawShortcuts = True
        Me.cmdPNR_N.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPNR_N.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdPNR_N.LabelWidth = 0
        Me.cmdPNR_N.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmdPNR_N.Name = "cmdPNR_N"
        Me.cmdPNR_N.Rechtsklick_möglich = False
        Me.cmdPNR_N.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label1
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
        Me.txtPNR_N.ist_PNR_Feld = True
        Me.txtPNR_N.ItemWidth = 145
        Me.txtPNR_N.Label = "N.Pkt:"
        Me.txtPNR_N.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPNR_N.LabelDrawShortcuts = True
        Me.txtPNR_N.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR_N.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_N.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_N.LabelWidth = 0
        Me.txtPNR_N.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPNR_N.MaxLength = 18
        Me.txtPNR_N.Name = "txtPNR_N"
        Me.txtPNR_N.NewLine = False
        Me.txtPNR_N.PNR_AltNeu_Einfärbung = True
        Me.txtPNR_N.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label1
        Me.txtPNR_N.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item14
        '
        Me.Item14.Enabled = False
        Me.Item14.Height = 4
        Me.Item14.ItemBorder = CType(0, Short)
        Me.Item14.Name = "Item14"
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
        Me.txtSY.LabelWidth = 45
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
        Me.txtABM.Label = "AB&M:"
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
        Me.txtABM.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'Item15
        '
        Me.Item15.Enabled = False
        Me.Item15.Height = 1
        Me.Item15.ItemBorder = CType(0, Short)
        Me.Item15.Name = "Item15"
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
        Me.txtGST.LabelWidth = 45
        Me.txtGST.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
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
        Me.txtDES.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'Item16
        '
        Me.Item16.Enabled = False
        Me.Item16.Height = 1
        Me.Item16.ItemBorder = CType(0, Short)
        Me.Item16.Name = "Item16"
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
        Me.txtKST.LabelWidth = 45
        Me.txtKST.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtKST.Name = "txtKST"
        Me.txtKST.NoneText = ""
        Me.txtKST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtKST.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'cmbOA
        '
        Me.cmbOA.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.List
        Me.cmbOA.Height = 19
        Me.cmbOA.ItemBorder = CType(2, Short)
        Me.cmbOA.Label = "O&A:"
        Me.cmbOA.LabelDrawShortcuts = True
        Me.cmbOA.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbOA.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbOA.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbOA.LabelWidth = 45
        Me.cmbOA.Name = "cmbOA"
        Me.cmbOA.NewLine = False
        Me.cmbOA.StringData = New String() {"", "LageFP", "GrenzPkt", "SicherPkt", "SonstVP", "BesGebP", "BesBWP", "BesTopP"}
        Me.cmbOA.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPageBreak2
        '
        Me.ItemPageBreak2.Name = "ItemPageBreak2"
        Me.ItemPageBreak2.Text = "    &Neupunkte"
        Me.ItemPageBreak2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'cmdLöschen
        '
        Me.cmdLöschen.BackColor = System.Drawing.Color.Silver
        Me.cmdLöschen.BorderColor = System.Drawing.Color.Black
        Me.cmdLöschen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.SingleColor
        Me.cmdLöschen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLöschen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLöschen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdLöschen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdLöschen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdLöschen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
        Me.cmdLöschen.ImageDefault = CType(resources.GetObject("cmdLöschen.ImageDefault"), System.Drawing.Image)
        Me.cmdLöschen.ImageVgaDefault = CType(resources.GetObject("cmdLöschen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLöschen.Location = New System.Drawing.Point(235, 180)
        Me.cmdLöschen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLöschen.Name = "cmdLöschen"
        Me.cmdLöschen.Rechtsklick_möglich = False
        Me.cmdLöschen.Size = New System.Drawing.Size(36, 24)
        Me.cmdLöschen.StretchImage = True
        Me.cmdLöschen.TabIndex = 67
        Me.cmdLöschen.Visible = False
        Me.cmdLöschen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdHinzu
        '
        Me.cmdHinzu.BackColor = System.Drawing.Color.Silver
        Me.cmdHinzu.BorderColor = System.Drawing.Color.Black
        Me.cmdHinzu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.SingleColor
        Me.cmdHinzu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdHinzu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdHinzu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdHinzu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdHinzu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdHinzu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdHinzu.ImageDefault = CType(resources.GetObject("cmdHinzu.ImageDefault"), System.Drawing.Image)
        Me.cmdHinzu.ImageVgaDefault = CType(resources.GetObject("cmdHinzu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdHinzu.Location = New System.Drawing.Point(169, 180)
        Me.cmdHinzu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdHinzu.Name = "cmdHinzu"
        Me.cmdHinzu.Rechtsklick_möglich = False
        Me.cmdHinzu.Size = New System.Drawing.Size(36, 24)
        Me.cmdHinzu.StretchImage = True
        Me.cmdHinzu.TabIndex = 66
        Me.cmdHinzu.Visible = False
        Me.cmdHinzu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdRechtsNeu
        '
        Me.cmdRechtsNeu.BackColor = System.Drawing.Color.Silver
        Me.cmdRechtsNeu.BorderColor = System.Drawing.Color.Black
        Me.cmdRechtsNeu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.SingleColor
        Me.cmdRechtsNeu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdRechtsNeu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdRechtsNeu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdRechtsNeu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdRechtsNeu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdRechtsNeu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Weiter
        Me.cmdRechtsNeu.ImageDefault = CType(resources.GetObject("cmdRechtsNeu.ImageDefault"), System.Drawing.Image)
        Me.cmdRechtsNeu.ImageVgaDefault = CType(resources.GetObject("cmdRechtsNeu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdRechtsNeu.Location = New System.Drawing.Point(103, 180)
        Me.cmdRechtsNeu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdRechtsNeu.Name = "cmdRechtsNeu"
        Me.cmdRechtsNeu.Rechtsklick_möglich = False
        Me.cmdRechtsNeu.Size = New System.Drawing.Size(36, 24)
        Me.cmdRechtsNeu.StretchImage = True
        Me.cmdRechtsNeu.TabIndex = 65
        Me.cmdRechtsNeu.Visible = False
        Me.cmdRechtsNeu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdLinksNeu
        '
        Me.cmdLinksNeu.BackColor = System.Drawing.Color.Silver
        Me.cmdLinksNeu.BorderColor = System.Drawing.Color.Black
        Me.cmdLinksNeu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.SingleColor
        Me.cmdLinksNeu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLinksNeu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLinksNeu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdLinksNeu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdLinksNeu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdLinksNeu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Zurück
        Me.cmdLinksNeu.ImageDefault = CType(resources.GetObject("cmdLinksNeu.ImageDefault"), System.Drawing.Image)
        Me.cmdLinksNeu.ImageVgaDefault = CType(resources.GetObject("cmdLinksNeu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLinksNeu.Location = New System.Drawing.Point(37, 180)
        Me.cmdLinksNeu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLinksNeu.Name = "cmdLinksNeu"
        Me.cmdLinksNeu.Rechtsklick_möglich = False
        Me.cmdLinksNeu.Size = New System.Drawing.Size(36, 24)
        Me.cmdLinksNeu.StretchImage = True
        Me.cmdLinksNeu.TabIndex = 64
        Me.cmdLinksNeu.Visible = False
        Me.cmdLinksNeu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 0
        Me.Item8.ItemBorder = CType(0, Short)
        Me.Item8.Label = "Mittelungsabfrage"
        Me.Item8.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Item8.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Item8.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Item8.Name = "Item8"
        Me.Item8.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header1
        '
        'txtMittelung_PNR
        '
        Me.txtMittelung_PNR.Beschreibung_OnScreen_Tastatur = ""
        Me.txtMittelung_PNR.Disto_unterstützt = False
        Me.txtMittelung_PNR.Enabled = False
        Me.txtMittelung_PNR.ist_PNR_Feld = False
        Me.txtMittelung_PNR.ItemBorder = CType(0, Short)
        Me.txtMittelung_PNR.ItemWidth = 200
        Me.txtMittelung_PNR.Label = "PNR:"
        Me.txtMittelung_PNR.LabelDrawShortcuts = True
        Me.txtMittelung_PNR.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtMittelung_PNR.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtMittelung_PNR.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtMittelung_PNR.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtMittelung_PNR.Name = "txtMittelung_PNR"
        Me.txtMittelung_PNR.PNR_AltNeu_Einfärbung = False
        Me.txtMittelung_PNR.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item9
        '
        Me.Item9.Enabled = False
        Me.Item9.Height = 8
        Me.Item9.ItemBorder = CType(0, Short)
        Me.Item9.Name = "Item9"
        '
        'txtMittelung_DY
        '
        Me.txtMittelung_DY.Beschreibung_OnScreen_Tastatur = ""
        Me.txtMittelung_DY.Disto_unterstützt = False
        Me.txtMittelung_DY.Enabled = False
        Me.txtMittelung_DY.ist_PNR_Feld = False
        Me.txtMittelung_DY.ItemBorder = CType(0, Short)
        Me.txtMittelung_DY.Label = "ΔY:"
        Me.txtMittelung_DY.LabelDrawShortcuts = True
        Me.txtMittelung_DY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtMittelung_DY.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtMittelung_DY.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtMittelung_DY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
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
        Me.txtMittelung_DX.ItemBorder = CType(0, Short)
        Me.txtMittelung_DX.Label = "ΔX:"
        Me.txtMittelung_DX.LabelDrawShortcuts = True
        Me.txtMittelung_DX.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtMittelung_DX.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtMittelung_DX.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtMittelung_DX.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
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
        Me.txtMittelung_DZ.ItemBorder = CType(0, Short)
        Me.txtMittelung_DZ.Label = "ΔZ:"
        Me.txtMittelung_DZ.LabelDrawShortcuts = True
        Me.txtMittelung_DZ.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtMittelung_DZ.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtMittelung_DZ.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtMittelung_DZ.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtMittelung_DZ.Name = "txtMittelung_DZ"
        Me.txtMittelung_DZ.PNR_AltNeu_Einfärbung = False
        Me.txtMittelung_DZ.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item13
        '
        Me.Item13.Enabled = False
        Me.Item13.Height = 8
        Me.Item13.ItemBorder = CType(0, Short)
        Me.Item13.Name = "Item13"
        '
        'cmbMittel_Auswahl
        '
        Me.cmbMittel_Auswahl.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.List
        Me.cmbMittel_Auswahl.ItemBorder = CType(2, Short)
        Me.cmbMittel_Auswahl.Label = "Wahl:"
        Me.cmbMittel_Auswahl.LabelDrawShortcuts = True
        Me.cmbMittel_Auswahl.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbMittel_Auswahl.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmbMittel_Auswahl.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmbMittel_Auswahl.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmbMittel_Auswahl.Name = "cmbMittel_Auswahl"
        Me.cmbMittel_Auswahl.SelectedIndex = 1
        Me.cmbMittel_Auswahl.StringData = New String() {"Mittel bilden", "alten Punkt halten", "neuen Punkt einführen", "Y/X (alt) / Z (neu)", "Y/X (neu) / Z (alt)"}
        Me.cmbMittel_Auswahl.Text = "alten Punkt halten"
        Me.cmbMittel_Auswahl.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'frmKreis_Geraden_Schnitt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdLöschen)
        Me.Controls.Add(Me.cmdHinzu)
        Me.Controls.Add(Me.cmdRechtsNeu)
        Me.Controls.Add(Me.cmdLinksNeu)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKreis_Geraden_Schnitt"
        Me.Text = "frmKreis_Geraden_Schnitt"
        CType(Me.cmdLöschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHinzu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdRechtsNeu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLinksNeu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
