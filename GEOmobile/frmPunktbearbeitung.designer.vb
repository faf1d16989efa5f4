Partial Class frmPunktbearbeitung
    Inherits MideVo_Controls.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPunktbearbeitung))
        Me.ToolbarControl1 = New Renvaren.Controls.CommonControls.ToolbarControl()
        Me.ToolbarItem8 = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.cmdLinks = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.ToolbarItem1 = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.cmdRechts = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.ToolbarItem2 = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.cmdNeu = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.ToolbarItem3 = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.cmdLöschen = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.ToolbarItem4 = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.cmdBearbeiten = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.ToolbarItem5 = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.cmdSuche = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.ToolbarItem6 = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.cmdOK = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.ToolbarItem7 = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.cmdAbbrechen = New Renvaren.Controls.CommonControls.ToolbarItem()
        Me.tmr_Eingabe_ABC = New System.Windows.Forms.Timer()
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderPunkteVerwalten1 = New Renvaren.Controls.DetailView.Item()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNR = New ItemTextBox_MideVo()
        Me.txtSY = New ItemTextBox_MideVo()
        Me.Item11 = New Renvaren.Controls.DetailView.Item()
        Me.cmbALKIS_OA = New ItemCombobox_MideVo()
        Me.txtALKIS_ABM = New ItemTextBox_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLagen = New Renvaren.Controls.DetailView.Item()
        Me.cmbLST = New ItemCombobox_MideVo()
        Me.txtALKIS_Genauigkeit = New ItemTextBox_MideVo()
        Me.Item13 = New Renvaren.Controls.DetailView.Item()
        Me.txtALKIS_Koordstatus = New ItemTextBox_MideVo()
        Me.txtALKIS_Description = New ItemTextBox_MideVo()
        Me.Item15 = New Renvaren.Controls.DetailView.Item()
        Me.txtY = New ItemNumeric_MideVo()
        Me.txtX = New ItemNumeric_MideVo()
        Me.cmdSpringe_zu_NeuAlt_Punkt = New ItemLink_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderHöhen = New Renvaren.Controls.DetailView.Item()
        Me.cmbHST = New ItemCombobox_MideVo()
        Me.txtZ = New ItemNumeric_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderPunktePosition = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLagenAnzahl = New Renvaren.Controls.DetailView.Item()
        Me.HeaderHöhenAnzahl = New Renvaren.Controls.DetailView.Item()
        Me.ItemPageBreak1 = New ItemPageBreak_MideVo()
        Me.HeaderPunkteverwalten2 = New Renvaren.Controls.DetailView.Item()
        Me.Item9 = New Renvaren.Controls.DetailView.Item()
        Me.cmbLagen_LST = New ItemCombobox_MideVo()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.txtLagenALKIS_Genauigkeit = New ItemTextBox_MideVo()
        Me.txtLagenALKIS_Koordstatus = New ItemTextBox_MideVo()
        Me.Item14 = New Renvaren.Controls.DetailView.Item()
        Me.txtLagenALKIS_Description = New ItemTextBox_MideVo()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.txtLagen_Y = New ItemNumeric_MideVo()
        Me.txtLagen_X = New ItemNumeric_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLagenPosition = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLagenPNR = New Renvaren.Controls.DetailView.Item()
        Me.ItemPageBreak2 = New ItemPageBreak_MideVo()
        Me.HeaderPunkteverwalten3 = New Renvaren.Controls.DetailView.Item()
        Me.Item10 = New Renvaren.Controls.DetailView.Item()
        Me.cmbHöhen_HST = New ItemCombobox_MideVo()
        Me.Item12 = New Renvaren.Controls.DetailView.Item()
        Me.txtHöhen_Z = New ItemNumeric_MideVo()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderHöhenPosition = New Renvaren.Controls.DetailView.Item()
        Me.HeaderHöhenPNR = New Renvaren.Controls.DetailView.Item()
        Me.ItemPageBreak3 = New ItemPageBreak_MideVo()
        Me.ItemPageBreak4 = New ItemPageBreak_MideVo()
        Me.SuspendLayout()
        '
        'ToolbarControl1
        '
        Me.ToolbarControl1.ArrowsTransparency = CType(140, Byte)
        Me.ToolbarControl1.BackColor = System.Drawing.Color.LightGray
        Me.ToolbarControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolbarControl1.DockType = Renvaren.Controls.CommonControls.ToolbarDockType.Right
        Me.ToolbarControl1.EnableTouchScrolling = False
        Me.ToolbarControl1.ForeColor = System.Drawing.Color.Red
        Me.ToolbarControl1.Items.Add(Me.ToolbarItem8)
        Me.ToolbarControl1.Items.Add(Me.cmdLinks)
        Me.ToolbarControl1.Items.Add(Me.ToolbarItem1)
        Me.ToolbarControl1.Items.Add(Me.cmdRechts)
        Me.ToolbarControl1.Items.Add(Me.ToolbarItem2)
        Me.ToolbarControl1.Items.Add(Me.cmdNeu)
        Me.ToolbarControl1.Items.Add(Me.ToolbarItem3)
        Me.ToolbarControl1.Items.Add(Me.cmdLöschen)
        Me.ToolbarControl1.Items.Add(Me.ToolbarItem4)
        Me.ToolbarControl1.Items.Add(Me.cmdBearbeiten)
        Me.ToolbarControl1.Items.Add(Me.ToolbarItem5)
        Me.ToolbarControl1.Items.Add(Me.cmdSuche)
        Me.ToolbarControl1.Items.Add(Me.ToolbarItem6)
        Me.ToolbarControl1.Items.Add(Me.cmdOK)
        Me.ToolbarControl1.Items.Add(Me.ToolbarItem7)
        Me.ToolbarControl1.Items.Add(Me.cmdAbbrechen)
        Me.ToolbarControl1.ItemsAlignment = Renvaren.Controls.CommonControls.Alignment.MiddleCenter
        Me.ToolbarControl1.Location = New System.Drawing.Point(285, -1)
        Me.ToolbarControl1.Name = "ToolbarControl1"
        Me.ToolbarControl1.SelectBeforeScrolling = False
        Me.ToolbarControl1.Size = New System.Drawing.Size(36, 242)
        Me.ToolbarControl1.StretchBackgroundImage = True
        Me.ToolbarControl1.TabIndex = 1
        Me.ToolbarControl1.TabStop = False
        '
        'ToolbarItem8
        '
        Me.ToolbarItem8.CustomSize = New System.Drawing.Size(0, 4)
        Me.ToolbarItem8.Enabled = False
        Me.ToolbarItem8.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.ToolbarItem8.Name = "ToolbarItem8"
        Me.ToolbarItem8.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Button
        '
        'cmdLinks
        '
        Me.cmdLinks.AutoTransparent = True
        Me.cmdLinks.BackColor = System.Drawing.Color.Transparent
        Me.cmdLinks.CustomSize = New System.Drawing.Size(32, 32)
        Me.cmdLinks.FocusedColor = System.Drawing.Color.DarkOrange
        Me.cmdLinks.ImageDefault = CType(resources.GetObject("cmdLinks.ImageDefault"), System.Drawing.Bitmap)
        Me.cmdLinks.ImageDefaultVGA = CType(resources.GetObject("cmdLinks.ImageDefaultVGA"), System.Drawing.Bitmap)
        Me.cmdLinks.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.cmdLinks.Name = "cmdLinks"
        Me.cmdLinks.StretchImage = True
        Me.cmdLinks.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Focusable
        '
        'ToolbarItem1
        '
        Me.ToolbarItem1.CustomSize = New System.Drawing.Size(0, 16)
        Me.ToolbarItem1.Enabled = False
        Me.ToolbarItem1.FocusedColor = System.Drawing.Color.DarkOrange
        Me.ToolbarItem1.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.ToolbarItem1.Name = "ToolbarItem1"
        Me.ToolbarItem1.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Button
        '
        'cmdRechts
        '
        Me.cmdRechts.AutoTransparent = True
        Me.cmdRechts.BackColor = System.Drawing.Color.Transparent
        Me.cmdRechts.CustomSize = New System.Drawing.Size(32, 32)
        Me.cmdRechts.FocusedColor = System.Drawing.Color.DarkOrange
        Me.cmdRechts.ImageDefault = CType(resources.GetObject("cmdRechts.ImageDefault"), System.Drawing.Bitmap)
        Me.cmdRechts.ImageDefaultVGA = CType(resources.GetObject("cmdRechts.ImageDefaultVGA"), System.Drawing.Bitmap)
        Me.cmdRechts.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.cmdRechts.Name = "cmdRechts"
        Me.cmdRechts.StretchImage = True
        Me.cmdRechts.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Focusable
        '
        'ToolbarItem2
        '
        Me.ToolbarItem2.CustomSize = New System.Drawing.Size(0, 16)
        Me.ToolbarItem2.Enabled = False
        Me.ToolbarItem2.FocusedColor = System.Drawing.Color.DarkOrange
        Me.ToolbarItem2.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.ToolbarItem2.Name = "ToolbarItem2"
        Me.ToolbarItem2.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Button
        '
        'cmdNeu
        '
        Me.cmdNeu.AutoTransparent = True
        Me.cmdNeu.BackColor = System.Drawing.Color.Transparent
        Me.cmdNeu.CustomSize = New System.Drawing.Size(32, 32)
        Me.cmdNeu.FocusedColor = System.Drawing.Color.DarkOrange
        Me.cmdNeu.ImageDefault = CType(resources.GetObject("cmdNeu.ImageDefault"), System.Drawing.Bitmap)
        Me.cmdNeu.ImageDefaultVGA = CType(resources.GetObject("cmdNeu.ImageDefaultVGA"), System.Drawing.Bitmap)
        Me.cmdNeu.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.cmdNeu.Name = "cmdNeu"
        Me.cmdNeu.StretchImage = True
        Me.cmdNeu.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Focusable
        '
        'ToolbarItem3
        '
        Me.ToolbarItem3.CustomSize = New System.Drawing.Size(0, 16)
        Me.ToolbarItem3.Enabled = False
        Me.ToolbarItem3.FocusedColor = System.Drawing.Color.DarkOrange
        Me.ToolbarItem3.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.ToolbarItem3.Name = "ToolbarItem3"
        Me.ToolbarItem3.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Button
        '
        'cmdLöschen
        '
        Me.cmdLöschen.AutoTransparent = True
        Me.cmdLöschen.BackColor = System.Drawing.Color.Transparent
        Me.cmdLöschen.CustomSize = New System.Drawing.Size(32, 32)
        Me.cmdLöschen.FocusedColor = System.Drawing.Color.DarkOrange
        Me.cmdLöschen.ImageAlignment = Renvaren.Controls.CommonControls.Alignment.MiddleLeft
        Me.cmdLöschen.ImageDefault = CType(resources.GetObject("cmdLöschen.ImageDefault"), System.Drawing.Bitmap)
        Me.cmdLöschen.ImageDefaultVGA = CType(resources.GetObject("cmdLöschen.ImageDefaultVGA"), System.Drawing.Bitmap)
        Me.cmdLöschen.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.cmdLöschen.Name = "cmdLöschen"
        Me.cmdLöschen.StretchImage = True
        Me.cmdLöschen.TextAlignment = Renvaren.Controls.CommonControls.Alignment.MiddleRight
        Me.cmdLöschen.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Focusable
        '
        'ToolbarItem4
        '
        Me.ToolbarItem4.CustomSize = New System.Drawing.Size(0, 16)
        Me.ToolbarItem4.Enabled = False
        Me.ToolbarItem4.FocusedColor = System.Drawing.Color.DarkOrange
        Me.ToolbarItem4.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.ToolbarItem4.Name = "ToolbarItem4"
        Me.ToolbarItem4.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Button
        '
        'cmdBearbeiten
        '
        Me.cmdBearbeiten.AutoTransparent = True
        Me.cmdBearbeiten.BackColor = System.Drawing.Color.Transparent
        Me.cmdBearbeiten.CustomSize = New System.Drawing.Size(32, 32)
        Me.cmdBearbeiten.FocusedColor = System.Drawing.Color.DarkOrange
        Me.cmdBearbeiten.ImageDefault = CType(resources.GetObject("cmdBearbeiten.ImageDefault"), System.Drawing.Bitmap)
        Me.cmdBearbeiten.ImageDefaultVGA = CType(resources.GetObject("cmdBearbeiten.ImageDefaultVGA"), System.Drawing.Bitmap)
        Me.cmdBearbeiten.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.cmdBearbeiten.Name = "cmdBearbeiten"
        Me.cmdBearbeiten.StretchImage = True
        Me.cmdBearbeiten.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Focusable
        '
        'ToolbarItem5
        '
        Me.ToolbarItem5.CustomSize = New System.Drawing.Size(0, 8)
        Me.ToolbarItem5.Enabled = False
        Me.ToolbarItem5.FocusedColor = System.Drawing.Color.DarkOrange
        Me.ToolbarItem5.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.ToolbarItem5.Name = "ToolbarItem5"
        Me.ToolbarItem5.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Button
        Me.ToolbarItem5.Visible = False
        '
        'cmdSuche
        '
        Me.cmdSuche.AutoTransparent = True
        Me.cmdSuche.BackColor = System.Drawing.Color.Transparent
        Me.cmdSuche.CustomSize = New System.Drawing.Size(32, 32)
        Me.cmdSuche.FocusedColor = System.Drawing.Color.DarkOrange
        Me.cmdSuche.ImageDefault = CType(resources.GetObject("cmdSuche.ImageDefault"), System.Drawing.Bitmap)
        Me.cmdSuche.ImageDefaultVGA = CType(resources.GetObject("cmdSuche.ImageDefaultVGA"), System.Drawing.Bitmap)
        Me.cmdSuche.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.cmdSuche.Name = "cmdSuche"
        Me.cmdSuche.StretchImage = True
        Me.cmdSuche.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Focusable
        Me.cmdSuche.Visible = False
        '
        'ToolbarItem6
        '
        Me.ToolbarItem6.CustomSize = New System.Drawing.Size(0, 8)
        Me.ToolbarItem6.Enabled = False
        Me.ToolbarItem6.FocusedColor = System.Drawing.Color.DarkOrange
        Me.ToolbarItem6.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.ToolbarItem6.Name = "ToolbarItem6"
        Me.ToolbarItem6.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Button
        '
        'cmdOK
        '
        Me.cmdOK.AutoTransparent = True
        Me.cmdOK.BackColor = System.Drawing.Color.Transparent
        Me.cmdOK.CustomSize = New System.Drawing.Size(32, 32)
        Me.cmdOK.FocusedColor = System.Drawing.Color.DarkOrange
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Bitmap)
        Me.cmdOK.ImageDefaultVGA = CType(resources.GetObject("cmdOK.ImageDefaultVGA"), System.Drawing.Bitmap)
        Me.cmdOK.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.StretchImage = True
        Me.cmdOK.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Focusable
        Me.cmdOK.Visible = False
        '
        'ToolbarItem7
        '
        Me.ToolbarItem7.CustomSize = New System.Drawing.Size(0, 16)
        Me.ToolbarItem7.Enabled = False
        Me.ToolbarItem7.FocusedColor = System.Drawing.Color.DarkOrange
        Me.ToolbarItem7.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.ToolbarItem7.Name = "ToolbarItem7"
        Me.ToolbarItem7.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Button
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.AutoTransparent = True
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Transparent
        Me.cmdAbbrechen.CustomSize = New System.Drawing.Size(32, 32)
        Me.cmdAbbrechen.FocusedColor = System.Drawing.Color.DarkOrange
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Bitmap)
        Me.cmdAbbrechen.ImageDefaultVGA = CType(resources.GetObject("cmdAbbrechen.ImageDefaultVGA"), System.Drawing.Bitmap)
        Me.cmdAbbrechen.ItemSizeType = Renvaren.Controls.CommonControls.ToolbarItemSizeType.FixedLimited
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.StretchImage = True
        Me.cmdAbbrechen.ToolbarItemBehavior = Renvaren.Controls.CommonControls.ToolbarItemBehaviorType.Focusable
        Me.cmdAbbrechen.Visible = False
        '
        'tmr_Eingabe_ABC
        '
        Me.tmr_Eingabe_ABC.Interval = 10
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = False
        Me.DetailView1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.DetailView1.BackColor = System.Drawing.Color.Gainsboro
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.ForeColor = System.Drawing.Color.Black
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.DarkGray, Renvaren.Controls.DetailView.FillDirection.Vertical)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderPunkteVerwalten1)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.txtPNR)
        Me.DetailView1.Items.Add(Me.txtSY)
        Me.DetailView1.Items.Add(Me.Item11)
        Me.DetailView1.Items.Add(Me.cmbALKIS_OA)
        Me.DetailView1.Items.Add(Me.txtALKIS_ABM)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.HeaderLagen)
        Me.DetailView1.Items.Add(Me.cmbLST)
        Me.DetailView1.Items.Add(Me.txtALKIS_Genauigkeit)
        Me.DetailView1.Items.Add(Me.Item13)
        Me.DetailView1.Items.Add(Me.txtALKIS_Koordstatus)
        Me.DetailView1.Items.Add(Me.txtALKIS_Description)
        Me.DetailView1.Items.Add(Me.Item15)
        Me.DetailView1.Items.Add(Me.txtY)
        Me.DetailView1.Items.Add(Me.txtX)
        Me.DetailView1.Items.Add(Me.cmdSpringe_zu_NeuAlt_Punkt)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.HeaderHöhen)
        Me.DetailView1.Items.Add(Me.cmbHST)
        Me.DetailView1.Items.Add(Me.txtZ)
        Me.DetailView1.Items.Add(Me.Item7)
        Me.DetailView1.Items.Add(Me.HeaderPunktePosition)
        Me.DetailView1.Items.Add(Me.HeaderLagenAnzahl)
        Me.DetailView1.Items.Add(Me.HeaderHöhenAnzahl)
        Me.DetailView1.Items.Add(Me.ItemPageBreak1)
        Me.DetailView1.Items.Add(Me.HeaderPunkteverwalten2)
        Me.DetailView1.Items.Add(Me.Item9)
        Me.DetailView1.Items.Add(Me.cmbLagen_LST)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.txtLagenALKIS_Genauigkeit)
        Me.DetailView1.Items.Add(Me.txtLagenALKIS_Koordstatus)
        Me.DetailView1.Items.Add(Me.Item14)
        Me.DetailView1.Items.Add(Me.txtLagenALKIS_Description)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.txtLagen_Y)
        Me.DetailView1.Items.Add(Me.txtLagen_X)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.HeaderLagenPosition)
        Me.DetailView1.Items.Add(Me.HeaderLagenPNR)
        Me.DetailView1.Items.Add(Me.ItemPageBreak2)
        Me.DetailView1.Items.Add(Me.HeaderPunkteverwalten3)
        Me.DetailView1.Items.Add(Me.Item10)
        Me.DetailView1.Items.Add(Me.cmbHöhen_HST)
        Me.DetailView1.Items.Add(Me.Item12)
        Me.DetailView1.Items.Add(Me.txtHöhen_Z)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.HeaderHöhenPosition)
        Me.DetailView1.Items.Add(Me.HeaderHöhenPNR)
        Me.DetailView1.Items.Add(Me.ItemPageBreak3)
        Me.DetailView1.Items.Add(Me.ItemPageBreak4)
        Me.DetailView1.LabelWidth = 56
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagerHeight = 28
        Me.DetailView1.PagesNoPrefix = False
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.WithIcons
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.SeparatorWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(284, 240)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.UseClickVisualize = True
        Me.DetailView1.UseGradient = True
        '
        'HeaderPunkteVerwalten1
        '
        Me.HeaderPunkteVerwalten1.Enabled = False
        Me.HeaderPunkteVerwalten1.Height = 0
        Me.HeaderPunkteVerwalten1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderPunkteVerwalten1.Label = "Punkte verwalten"
        Me.HeaderPunkteVerwalten1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderPunkteVerwalten1.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderPunkteVerwalten1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderPunkteVerwalten1.Name = "HeaderPunkteVerwalten1"
        Me.HeaderPunkteVerwalten1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 4
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.Name = "Item8"
        '
        'txtPNR
        '
        Me.txtPNR.Beschreibung_OnScreen_Tastatur = "Punktnummer:"
        Me.txtPNR.Height = 20
        Me.txtPNR.ist_PNR_Feld = True
        Me.txtPNR.ItemWidth = 195
        Me.txtPNR.Label = "&PNR:"
        Me.txtPNR.LabelDrawShortcuts = True
        Me.txtPNR.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR.LabelWidth = 45
        Me.txtPNR.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtPNR.MaxLength = 18
        Me.txtPNR.Name = "txtPNR"
        Me.txtPNR.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'txtSY
        '
        Me.txtSY.Beschreibung_OnScreen_Tastatur = "SY:"
        Me.txtSY.Height = 20
        Me.txtSY.ist_PNR_Feld = False
        Me.txtSY.ItemWidth = 90
        Me.txtSY.Label = "&SY:"
        Me.txtSY.LabelDrawShortcuts = True
        Me.txtSY.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtSY.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtSY.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtSY.LabelWidth = 30
        Me.txtSY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtSY.MaxLength = 8
        Me.txtSY.Name = "txtSY"
        Me.txtSY.NewLine = False
        Me.txtSY.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'Item11
        '
        Me.Item11.Enabled = False
        Me.Item11.Height = 4
        Me.Item11.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item11.Name = "Item11"
        '
        'cmbALKIS_OA
        '
        Me.cmbALKIS_OA.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbALKIS_OA.Height = 20
        Me.cmbALKIS_OA.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.[Single]
        Me.cmbALKIS_OA.ItemWidth = 130
        Me.cmbALKIS_OA.Label = "O&A:"
        Me.cmbALKIS_OA.LabelDrawShortcuts = True
        Me.cmbALKIS_OA.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmbALKIS_OA.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbALKIS_OA.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbALKIS_OA.LabelWidth = 45
        Me.cmbALKIS_OA.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbALKIS_OA.Name = "cmbALKIS_OA"
        Me.cmbALKIS_OA.StringData = New String() {"", "LageFP", "GrenzPkt", "SicherPkt", "SonstVP", "BesGebP", "BesBWP", "BesTopP"}
        Me.cmbALKIS_OA.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'txtALKIS_ABM
        '
        Me.txtALKIS_ABM.Beschreibung_OnScreen_Tastatur = "ABM:"
        Me.txtALKIS_ABM.Height = 20
        Me.txtALKIS_ABM.ist_PNR_Feld = False
        Me.txtALKIS_ABM.ItemWidth = 100
        Me.txtALKIS_ABM.Label = "AB&M:"
        Me.txtALKIS_ABM.LabelDrawShortcuts = True
        Me.txtALKIS_ABM.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_ABM.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtALKIS_ABM.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtALKIS_ABM.LabelWidth = 45
        Me.txtALKIS_ABM.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtALKIS_ABM.MaxLength = 4
        Me.txtALKIS_ABM.Name = "txtALKIS_ABM"
        Me.txtALKIS_ABM.NewLine = False
        Me.txtALKIS_ABM.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 9
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'HeaderLagen
        '
        Me.HeaderLagen.Enabled = False
        Me.HeaderLagen.Height = 20
        Me.HeaderLagen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderLagen.Label = "Lage 1"
        Me.HeaderLagen.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderLagen.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderLagen.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLagen.Name = "HeaderLagen"
        Me.HeaderLagen.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.HeaderLagen.Visible = False
        '
        'cmbLST
        '
        Me.cmbLST.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbLST.Height = 20
        Me.cmbLST.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.[Single]
        Me.cmbLST.ItemWidth = 130
        Me.cmbLST.Label = "&LST:"
        Me.cmbLST.LabelDrawShortcuts = True
        Me.cmbLST.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmbLST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbLST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbLST.LabelWidth = 45
        Me.cmbLST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbLST.Name = "cmbLST"
        Me.cmbLST.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'txtALKIS_Genauigkeit
        '
        Me.txtALKIS_Genauigkeit.Beschreibung_OnScreen_Tastatur = "GST:"
        Me.txtALKIS_Genauigkeit.Height = 20
        Me.txtALKIS_Genauigkeit.ist_PNR_Feld = False
        Me.txtALKIS_Genauigkeit.ItemWidth = 100
        Me.txtALKIS_Genauigkeit.Label = "GS&T:"
        Me.txtALKIS_Genauigkeit.LabelDrawShortcuts = True
        Me.txtALKIS_Genauigkeit.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_Genauigkeit.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtALKIS_Genauigkeit.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtALKIS_Genauigkeit.LabelWidth = 45
        Me.txtALKIS_Genauigkeit.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtALKIS_Genauigkeit.MaxLength = 4
        Me.txtALKIS_Genauigkeit.Name = "txtALKIS_Genauigkeit"
        Me.txtALKIS_Genauigkeit.NewLine = False
        Me.txtALKIS_Genauigkeit.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'Item13
        '
        Me.Item13.Enabled = False
        Me.Item13.Height = 1
        Me.Item13.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item13.Name = "Item13"
        '
        'txtALKIS_Koordstatus
        '
        Me.txtALKIS_Koordstatus.Beschreibung_OnScreen_Tastatur = "KST:"
        Me.txtALKIS_Koordstatus.Height = 20
        Me.txtALKIS_Koordstatus.ist_PNR_Feld = False
        Me.txtALKIS_Koordstatus.ItemWidth = 130
        Me.txtALKIS_Koordstatus.Label = "&KST:"
        Me.txtALKIS_Koordstatus.LabelDrawShortcuts = True
        Me.txtALKIS_Koordstatus.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_Koordstatus.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtALKIS_Koordstatus.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtALKIS_Koordstatus.LabelWidth = 45
        Me.txtALKIS_Koordstatus.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtALKIS_Koordstatus.MaxLength = 4
        Me.txtALKIS_Koordstatus.Name = "txtALKIS_Koordstatus"
        Me.txtALKIS_Koordstatus.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'txtALKIS_Description
        '
        Me.txtALKIS_Description.Beschreibung_OnScreen_Tastatur = "DES:"
        Me.txtALKIS_Description.Height = 20
        Me.txtALKIS_Description.ist_PNR_Feld = False
        Me.txtALKIS_Description.ItemWidth = 100
        Me.txtALKIS_Description.Label = "&DES:"
        Me.txtALKIS_Description.LabelDrawShortcuts = True
        Me.txtALKIS_Description.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_Description.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtALKIS_Description.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtALKIS_Description.LabelWidth = 45
        Me.txtALKIS_Description.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtALKIS_Description.MaxLength = 4
        Me.txtALKIS_Description.Name = "txtALKIS_Description"
        Me.txtALKIS_Description.NewLine = False
        Me.txtALKIS_Description.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'Item15
        '
        Me.Item15.Enabled = False
        Me.Item15.Height = 4
        Me.Item15.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item15.Name = "Item15"
        '
        'txtY
        '
        Me.txtY.Beschreibung_OnScreen_Tastatur = "Y:"
        Me.txtY.DecimalPlaces = 3
        Me.txtY.Height = 20
        Me.txtY.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtY.ItemWidth = 180
        Me.txtY.Label = "  &Y:"
        Me.txtY.LabelDrawShortcuts = True
        Me.txtY.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtY.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtY.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtY.LabelWidth = 45
        Me.txtY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtY.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtY.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtY.Name = "txtY"
        Me.txtY.NoneText = ""
        Me.txtY.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.txtY.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Bottom_Left
        '
        'txtX
        '
        Me.txtX.Beschreibung_OnScreen_Tastatur = "X:"
        Me.txtX.DecimalPlaces = 3
        Me.txtX.Height = 20
        Me.txtX.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtX.ItemWidth = 180
        Me.txtX.Label = "  &X:"
        Me.txtX.LabelDrawShortcuts = True
        Me.txtX.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtX.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtX.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtX.LabelWidth = 45
        Me.txtX.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtX.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtX.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtX.Name = "txtX"
        Me.txtX.NoneText = ""
        Me.txtX.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.txtX.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Bottom_Left
        '
        'cmdSpringe_zu_NeuAlt_Punkt
        '
        Me.cmdSpringe_zu_NeuAlt_Punkt.ButtonLike = True
        Me.cmdSpringe_zu_NeuAlt_Punkt.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdSpringe_zu_NeuAlt_Punkt.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdSpringe_zu_NeuAlt_Punkt.Height = 19
        Me.cmdSpringe_zu_NeuAlt_Punkt.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdSpringe_zu_NeuAlt_Punkt.LabelDrawShortcuts = True
        Me.cmdSpringe_zu_NeuAlt_Punkt.LabelHeight = 2
        Me.cmdSpringe_zu_NeuAlt_Punkt.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdSpringe_zu_NeuAlt_Punkt.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdSpringe_zu_NeuAlt_Punkt.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdSpringe_zu_NeuAlt_Punkt.Name = "cmdSpringe_zu_NeuAlt_Punkt"
        Me.cmdSpringe_zu_NeuAlt_Punkt.NewLine = False
        Me.cmdSpringe_zu_NeuAlt_Punkt.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.cmdSpringe_zu_NeuAlt_Punkt.Text = "zu Neupu&nkt"
        Me.cmdSpringe_zu_NeuAlt_Punkt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdSpringe_zu_NeuAlt_Punkt.TextDrawShortcuts = True
        Me.cmdSpringe_zu_NeuAlt_Punkt.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdSpringe_zu_NeuAlt_Punkt.TextShortcutForeColor = System.Drawing.Color.Red
        Me.cmdSpringe_zu_NeuAlt_Punkt.Visible = False
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 8
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'HeaderHöhen
        '
        Me.HeaderHöhen.Enabled = False
        Me.HeaderHöhen.Height = 20
        Me.HeaderHöhen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderHöhen.Label = "Höhe 1"
        Me.HeaderHöhen.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderHöhen.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderHöhen.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderHöhen.Name = "HeaderHöhen"
        Me.HeaderHöhen.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.HeaderHöhen.Visible = False
        '
        'cmbHST
        '
        Me.cmbHST.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbHST.Height = 20
        Me.cmbHST.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.[Single]
        Me.cmbHST.ItemWidth = 130
        Me.cmbHST.Label = "&HST:"
        Me.cmbHST.LabelDrawShortcuts = True
        Me.cmbHST.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmbHST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbHST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbHST.LabelWidth = 45
        Me.cmbHST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbHST.Name = "cmbHST"
        Me.cmbHST.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'txtZ
        '
        Me.txtZ.Beschreibung_OnScreen_Tastatur = "Z:"
        Me.txtZ.DecimalPlaces = 3
        Me.txtZ.Height = 20
        Me.txtZ.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtZ.ItemWidth = 190
        Me.txtZ.Label = "&Z:"
        Me.txtZ.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtZ.LabelDrawShortcuts = True
        Me.txtZ.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtZ.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtZ.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtZ.LabelWidth = 20
        Me.txtZ.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtZ.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtZ.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtZ.Name = "txtZ"
        Me.txtZ.NewLine = False
        Me.txtZ.NoneText = ""
        Me.txtZ.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.txtZ.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Bottom_Left
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 9
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item7.Name = "Item7"
        '
        'HeaderPunktePosition
        '
        Me.HeaderPunktePosition.Enabled = False
        Me.HeaderPunktePosition.Height = 0
        Me.HeaderPunktePosition.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderPunktePosition.Label = "Punkt 9999 von 9999 (N)"
        Me.HeaderPunktePosition.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderPunktePosition.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderPunktePosition.LabelHeight = 17
        Me.HeaderPunktePosition.Name = "HeaderPunktePosition"
        Me.HeaderPunktePosition.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'HeaderLagenAnzahl
        '
        Me.HeaderLagenAnzahl.Enabled = False
        Me.HeaderLagenAnzahl.Height = 0
        Me.HeaderLagenAnzahl.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderLagenAnzahl.ItemWidth = 65
        Me.HeaderLagenAnzahl.Label = "0 Lagen"
        Me.HeaderLagenAnzahl.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderLagenAnzahl.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderLagenAnzahl.LabelHeight = 17
        Me.HeaderLagenAnzahl.Name = "HeaderLagenAnzahl"
        Me.HeaderLagenAnzahl.NewLine = False
        Me.HeaderLagenAnzahl.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'HeaderHöhenAnzahl
        '
        Me.HeaderHöhenAnzahl.Enabled = False
        Me.HeaderHöhenAnzahl.Height = 0
        Me.HeaderHöhenAnzahl.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderHöhenAnzahl.ItemWidth = 65
        Me.HeaderHöhenAnzahl.Label = "0 Höhen"
        Me.HeaderHöhenAnzahl.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderHöhenAnzahl.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderHöhenAnzahl.LabelHeight = 17
        Me.HeaderHöhenAnzahl.Name = "HeaderHöhenAnzahl"
        Me.HeaderHöhenAnzahl.NewLine = False
        Me.HeaderHöhenAnzahl.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'ItemPageBreak1
        '
        Me.ItemPageBreak1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ItemPageBreak1.Name = "ItemPageBreak1"
        Me.ItemPageBreak1.RoundedCorner = Renvaren.Controls.DetailView.RoundedCornerStyles.TopLeft_TopRight
        Me.ItemPageBreak1.Text = "    &Punktdaten"
        Me.ItemPageBreak1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderPunkteverwalten2
        '
        Me.HeaderPunkteverwalten2.Enabled = False
        Me.HeaderPunkteverwalten2.Height = 0
        Me.HeaderPunkteverwalten2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderPunkteverwalten2.Label = "Lagen verwalten"
        Me.HeaderPunkteverwalten2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderPunkteverwalten2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderPunkteverwalten2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderPunkteverwalten2.Name = "HeaderPunkteverwalten2"
        Me.HeaderPunkteverwalten2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item9
        '
        Me.Item9.Height = 4
        Me.Item9.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item9.Name = "Item9"
        '
        'cmbLagen_LST
        '
        Me.cmbLagen_LST.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbLagen_LST.Height = 21
        Me.cmbLagen_LST.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.[Single]
        Me.cmbLagen_LST.ItemWidth = 115
        Me.cmbLagen_LST.Label = "&LST:"
        Me.cmbLagen_LST.LabelDrawShortcuts = True
        Me.cmbLagen_LST.LabelFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmbLagen_LST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbLagen_LST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbLagen_LST.LabelWidth = 50
        Me.cmbLagen_LST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbLagen_LST.Name = "cmbLagen_LST"
        Me.cmbLagen_LST.TextFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        '
        'Item5
        '
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'txtLagenALKIS_Genauigkeit
        '
        Me.txtLagenALKIS_Genauigkeit.Beschreibung_OnScreen_Tastatur = "GST:"
        Me.txtLagenALKIS_Genauigkeit.Height = 23
        Me.txtLagenALKIS_Genauigkeit.ist_PNR_Feld = False
        Me.txtLagenALKIS_Genauigkeit.ItemWidth = 115
        Me.txtLagenALKIS_Genauigkeit.Label = "GS&T:"
        Me.txtLagenALKIS_Genauigkeit.LabelDrawShortcuts = True
        Me.txtLagenALKIS_Genauigkeit.LabelFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.txtLagenALKIS_Genauigkeit.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtLagenALKIS_Genauigkeit.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtLagenALKIS_Genauigkeit.LabelWidth = 50
        Me.txtLagenALKIS_Genauigkeit.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtLagenALKIS_Genauigkeit.MaxLength = 4
        Me.txtLagenALKIS_Genauigkeit.Name = "txtLagenALKIS_Genauigkeit"
        Me.txtLagenALKIS_Genauigkeit.TextFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        '
        'txtLagenALKIS_Koordstatus
        '
        Me.txtLagenALKIS_Koordstatus.Beschreibung_OnScreen_Tastatur = "KST:"
        Me.txtLagenALKIS_Koordstatus.Height = 23
        Me.txtLagenALKIS_Koordstatus.ist_PNR_Feld = False
        Me.txtLagenALKIS_Koordstatus.ItemWidth = 115
        Me.txtLagenALKIS_Koordstatus.Label = "&KST:"
        Me.txtLagenALKIS_Koordstatus.LabelDrawShortcuts = True
        Me.txtLagenALKIS_Koordstatus.LabelFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.txtLagenALKIS_Koordstatus.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtLagenALKIS_Koordstatus.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtLagenALKIS_Koordstatus.LabelWidth = 50
        Me.txtLagenALKIS_Koordstatus.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtLagenALKIS_Koordstatus.MaxLength = 4
        Me.txtLagenALKIS_Koordstatus.Name = "txtLagenALKIS_Koordstatus"
        Me.txtLagenALKIS_Koordstatus.NewLine = False
        Me.txtLagenALKIS_Koordstatus.TextFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        '
        'Item14
        '
        Me.Item14.Enabled = False
        Me.Item14.Height = 1
        Me.Item14.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item14.Name = "Item14"
        '
        'txtLagenALKIS_Description
        '
        Me.txtLagenALKIS_Description.Beschreibung_OnScreen_Tastatur = "DES:"
        Me.txtLagenALKIS_Description.Height = 23
        Me.txtLagenALKIS_Description.ist_PNR_Feld = False
        Me.txtLagenALKIS_Description.ItemWidth = 115
        Me.txtLagenALKIS_Description.Label = "&DES:"
        Me.txtLagenALKIS_Description.LabelDrawShortcuts = True
        Me.txtLagenALKIS_Description.LabelFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.txtLagenALKIS_Description.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtLagenALKIS_Description.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtLagenALKIS_Description.LabelWidth = 50
        Me.txtLagenALKIS_Description.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtLagenALKIS_Description.MaxLength = 4
        Me.txtLagenALKIS_Description.Name = "txtLagenALKIS_Description"
        Me.txtLagenALKIS_Description.TextFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        '
        'Item3
        '
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'txtLagen_Y
        '
        Me.txtLagen_Y.Beschreibung_OnScreen_Tastatur = "Y:"
        Me.txtLagen_Y.DecimalPlaces = 3
        Me.txtLagen_Y.Height = 21
        Me.txtLagen_Y.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLagen_Y.ItemWidth = 230
        Me.txtLagen_Y.Label = "  &Y:"
        Me.txtLagen_Y.LabelDrawShortcuts = True
        Me.txtLagen_Y.LabelFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.txtLagen_Y.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtLagen_Y.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtLagen_Y.LabelWidth = 50
        Me.txtLagen_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtLagen_Y.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtLagen_Y.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtLagen_Y.Name = "txtLagen_Y"
        Me.txtLagen_Y.NoneText = ""
        Me.txtLagen_Y.TextFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.txtLagen_Y.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Bottom_Left
        '
        'txtLagen_X
        '
        Me.txtLagen_X.Beschreibung_OnScreen_Tastatur = "X:"
        Me.txtLagen_X.DecimalPlaces = 3
        Me.txtLagen_X.Height = 21
        Me.txtLagen_X.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLagen_X.ItemWidth = 230
        Me.txtLagen_X.Label = "  &X:"
        Me.txtLagen_X.LabelDrawShortcuts = True
        Me.txtLagen_X.LabelFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.txtLagen_X.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtLagen_X.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtLagen_X.LabelWidth = 50
        Me.txtLagen_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtLagen_X.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtLagen_X.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtLagen_X.Name = "txtLagen_X"
        Me.txtLagen_X.NoneText = ""
        Me.txtLagen_X.TextFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.txtLagen_X.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Bottom_Left
        '
        'Item4
        '
        Me.Item4.Height = 17
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'HeaderLagenPosition
        '
        Me.HeaderLagenPosition.Height = 0
        Me.HeaderLagenPosition.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderLagenPosition.Label = "Lage x von x"
        Me.HeaderLagenPosition.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderLagenPosition.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLagenPosition.LabelHeight = 17
        Me.HeaderLagenPosition.Name = "HeaderLagenPosition"
        Me.HeaderLagenPosition.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'HeaderLagenPNR
        '
        Me.HeaderLagenPNR.Height = 0
        Me.HeaderLagenPNR.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderLagenPNR.Label = "zu PNR 123456789"
        Me.HeaderLagenPNR.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderLagenPNR.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderLagenPNR.Name = "HeaderLagenPNR"
        Me.HeaderLagenPNR.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'ItemPageBreak2
        '
        Me.ItemPageBreak2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ItemPageBreak2.Name = "ItemPageBreak2"
        Me.ItemPageBreak2.Text = "    &Lagen"
        Me.ItemPageBreak2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderPunkteverwalten3
        '
        Me.HeaderPunkteverwalten3.Enabled = False
        Me.HeaderPunkteverwalten3.Height = 0
        Me.HeaderPunkteverwalten3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderPunkteverwalten3.Label = "Höhen verwalten"
        Me.HeaderPunkteverwalten3.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderPunkteverwalten3.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderPunkteverwalten3.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderPunkteverwalten3.Name = "HeaderPunkteverwalten3"
        Me.HeaderPunkteverwalten3.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item10
        '
        Me.Item10.Height = 4
        Me.Item10.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item10.Name = "Item10"
        '
        'cmbHöhen_HST
        '
        Me.cmbHöhen_HST.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbHöhen_HST.Height = 21
        Me.cmbHöhen_HST.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.[Single]
        Me.cmbHöhen_HST.ItemWidth = 115
        Me.cmbHöhen_HST.Label = "&HST:"
        Me.cmbHöhen_HST.LabelDrawShortcuts = True
        Me.cmbHöhen_HST.LabelFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmbHöhen_HST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbHöhen_HST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbHöhen_HST.LabelWidth = 50
        Me.cmbHöhen_HST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbHöhen_HST.Name = "cmbHöhen_HST"
        Me.cmbHöhen_HST.TextFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        '
        'Item12
        '
        Me.Item12.Enabled = False
        Me.Item12.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item12.Name = "Item12"
        '
        'txtHöhen_Z
        '
        Me.txtHöhen_Z.Beschreibung_OnScreen_Tastatur = "Z:"
        Me.txtHöhen_Z.DecimalPlaces = 3
        Me.txtHöhen_Z.Height = 21
        Me.txtHöhen_Z.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHöhen_Z.ItemWidth = 230
        Me.txtHöhen_Z.Label = "  &Z:"
        Me.txtHöhen_Z.LabelDrawShortcuts = True
        Me.txtHöhen_Z.LabelFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.txtHöhen_Z.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtHöhen_Z.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtHöhen_Z.LabelWidth = 50
        Me.txtHöhen_Z.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtHöhen_Z.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtHöhen_Z.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtHöhen_Z.Name = "txtHöhen_Z"
        Me.txtHöhen_Z.NoneText = ""
        Me.txtHöhen_Z.TextFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.txtHöhen_Z.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Bottom_Left
        '
        'Item6
        '
        Me.Item6.Height = 101
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        '
        'HeaderHöhenPosition
        '
        Me.HeaderHöhenPosition.Height = 0
        Me.HeaderHöhenPosition.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderHöhenPosition.Label = "Höhe x von x"
        Me.HeaderHöhenPosition.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderHöhenPosition.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderHöhenPosition.LabelHeight = 17
        Me.HeaderHöhenPosition.Name = "HeaderHöhenPosition"
        Me.HeaderHöhenPosition.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'HeaderHöhenPNR
        '
        Me.HeaderHöhenPNR.Height = 0
        Me.HeaderHöhenPNR.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderHöhenPNR.Label = "zu PNR 123456789"
        Me.HeaderHöhenPNR.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderHöhenPNR.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderHöhenPNR.Name = "HeaderHöhenPNR"
        Me.HeaderHöhenPNR.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'ItemPageBreak3
        '
        Me.ItemPageBreak3.Name = "ItemPageBreak3"
        Me.ItemPageBreak3.Text = "    &Höhen"
        Me.ItemPageBreak3.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPageBreak4
        '
        Me.ItemPageBreak4.Name = "ItemPageBreak4"
        Me.ItemPageBreak4.Text = "    &Grafik"
        Me.ItemPageBreak4.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'frmPunktbearbeitung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.ToolbarControl1)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPunktbearbeitung"
        Me.Text = "Punkte bearbeiten"
        Me.ResumeLayout(False)

    End Sub

End Class
