Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPolarpunktberechnung))
        Me.cmdAchsabsteckung_Meßwerte_OK.Text = "OK"
        Me.cmdAchsabsteckung_Meßwerte_OK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'DetailView2
        '
        Me.DetailView2.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView2.BackColor = System.Drawing.SystemColors.Window
        Me.DetailView2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailView2.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView2.EnableDesignTimeCustomItems = True
        Me.DetailView2.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.WhiteSmoke, Renvaren.Controls.DetailView.FillDirection.ToBottom)
        Me.DetailView2.GradientColor_erzwingen = False
        Me.DetailView2.Items.Add(Me.Header_pnl_SG)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_PNR)
        Me.DetailView2.Items.Add(Me.Item26)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_Y_Pic)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_Y)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_X_Pic_Dummy)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_X)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_Z_Pic_Dummy)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_Z)
        Me.DetailView2.Items.Add(Me.Item27)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_dY_Pic)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_dY)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_dX_Pic)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_dX)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_dZ_Pic)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_dZ)
        Me.DetailView2.Items.Add(Me.Item41)
        Me.DetailView2.Items.Add(Me.Item42)
        Me.DetailView2.Items.Add(Me.txtAchsabsteckung_LEH)
        Me.DetailView2.Items.Add(Me.Item45)
        Me.DetailView2.Items.Add(Me.txtAchsabsteckung_SE)
        Me.DetailView2.Items.Add(Me.Item25)
        Me.DetailView2.Items.Add(Me.ItemÜbernehmenFrage)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_MessungLäuft)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_Verbesserung)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_VerbesserungPic)
        Me.DetailView2.Items.Add(Me.Header_pnl_SG_Verbesserung2)
        Me.DetailView2.Location = New System.Drawing.Point(0, 0)
        Me.DetailView2.Name = "DetailView2"
        Me.DetailView2.ScrollbarWidth = 0
        Me.DetailView2.Size = New System.Drawing.Size(300, 20)
        Me.DetailView2.TabIndex = 0
        Me.DetailView2.TabStop = False
        Me.DetailView2.UseGradient = True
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
        Me.Header_pnl_SG.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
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
        Me.Item26.Height = 2
        Me.Item26.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item26.Name = "Item26"
        '
        'Header_pnl_SG_Y_Pic
        '
        Me.Header_pnl_SG_Y_Pic.AutoTransparent = True
        Me.Header_pnl_SG_Y_Pic.Enabled = False
        Me.Header_pnl_SG_Y_Pic.freie_Positionierung = False
        Me.Header_pnl_SG_Y_Pic.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_Y_Pic.ItemWidth = 0
        Me.Header_pnl_SG_Y_Pic.LabelWidth = 0
        Me.Header_pnl_SG_Y_Pic.Name = "Header_pnl_SG_Y_Pic"
        Me.Header_pnl_SG_Y_Pic.Stretch_Image = False
        Me.Header_pnl_SG_Y_Pic.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemPicture
        Me.Header_pnl_SG_Y_Pic.XY_Position_auf_Detailview = New System.Drawing.Rectangle(0, 0, 0, 0)
        '
        'Header_pnl_SG_Y
        '
        Me.Header_pnl_SG_Y.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_Y.ItemWidth = 100
        Me.Header_pnl_SG_Y.Label = "Y:"
        Me.Header_pnl_SG_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_Y.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header_pnl_SG_Y.Name = "Header_pnl_SG_Y"
        Me.Header_pnl_SG_Y.NewLine = False
        Me.Header_pnl_SG_Y.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
        Me.Header_pnl_SG_Y.Text = "12345.123"
        Me.Header_pnl_SG_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_Y.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Header_pnl_SG_X_Pic_Dummy
        '
        Me.Header_pnl_SG_X_Pic_Dummy.AutoTransparent = True
        Me.Header_pnl_SG_X_Pic_Dummy.Enabled = False
        Me.Header_pnl_SG_X_Pic_Dummy.freie_Positionierung = False
        Me.Header_pnl_SG_X_Pic_Dummy.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_X_Pic_Dummy.ItemWidth = 0
        Me.Header_pnl_SG_X_Pic_Dummy.LabelWidth = 0
        Me.Header_pnl_SG_X_Pic_Dummy.Name = "Header_pnl_SG_X_Pic_Dummy"
        Me.Header_pnl_SG_X_Pic_Dummy.NewLine = False
        Me.Header_pnl_SG_X_Pic_Dummy.Stretch_Image = False
        Me.Header_pnl_SG_X_Pic_Dummy.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemPicture
        Me.Header_pnl_SG_X_Pic_Dummy.Visible = False
        Me.Header_pnl_SG_X_Pic_Dummy.XY_Position_auf_Detailview = New System.Drawing.Rectangle(0, 0, 0, 0)
        '
        'Header_pnl_SG_X
        '
        Me.Header_pnl_SG_X.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_X.ItemWidth = 100
        Me.Header_pnl_SG_X.Label = "X:"
        Me.Header_pnl_SG_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_X.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header_pnl_SG_X.Name = "Header_pnl_SG_X"
        Me.Header_pnl_SG_X.NewLine = False
        Me.Header_pnl_SG_X.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
        Me.Header_pnl_SG_X.Text = "12345.123"
        Me.Header_pnl_SG_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_X.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Header_pnl_SG_Z_Pic_Dummy
        '
        Me.Header_pnl_SG_Z_Pic_Dummy.AutoTransparent = True
        Me.Header_pnl_SG_Z_Pic_Dummy.Enabled = False
        Me.Header_pnl_SG_Z_Pic_Dummy.freie_Positionierung = False
        Me.Header_pnl_SG_Z_Pic_Dummy.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_Z_Pic_Dummy.ItemWidth = 0
        Me.Header_pnl_SG_Z_Pic_Dummy.LabelWidth = 0
        Me.Header_pnl_SG_Z_Pic_Dummy.Name = "Header_pnl_SG_Z_Pic_Dummy"
        Me.Header_pnl_SG_Z_Pic_Dummy.NewLine = False
        Me.Header_pnl_SG_Z_Pic_Dummy.Stretch_Image = False
        Me.Header_pnl_SG_Z_Pic_Dummy.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemPicture
        Me.Header_pnl_SG_Z_Pic_Dummy.Visible = False
        Me.Header_pnl_SG_Z_Pic_Dummy.XY_Position_auf_Detailview = New System.Drawing.Rectangle(0, 0, 0, 0)
        '
        'Header_pnl_SG_Z
        '
        Me.Header_pnl_SG_Z.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_Z.ItemWidth = 100
        Me.Header_pnl_SG_Z.Label = "Z:"
        Me.Header_pnl_SG_Z.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_Z.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_Z.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header_pnl_SG_Z.Name = "Header_pnl_SG_Z"
        Me.Header_pnl_SG_Z.NewLine = False
        Me.Header_pnl_SG_Z.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
        Me.Header_pnl_SG_Z.Text = "12345.123"
        Me.Header_pnl_SG_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_Z.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item27
        '
        Me.Item27.Enabled = False
        Me.Item27.Height = 4
        Me.Item27.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item27.Name = "Item27"
        '
        'Header_pnl_SG_dY_Pic
        '
        Me.Header_pnl_SG_dY_Pic.AutoTransparent = True
        Me.Header_pnl_SG_dY_Pic.Enabled = False
        Me.Header_pnl_SG_dY_Pic.freie_Positionierung = False
        Me.Header_pnl_SG_dY_Pic.Image = CType(resources.GetObject("Header_pnl_SG_dY_Pic.Image"), System.Drawing.Bitmap)
        Me.Header_pnl_SG_dY_Pic.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_dY_Pic.ItemWidth = 0
        Me.Header_pnl_SG_dY_Pic.LabelWidth = 0
        Me.Header_pnl_SG_dY_Pic.Name = "Header_pnl_SG_dY_Pic"
        Me.Header_pnl_SG_dY_Pic.Stretch_Image = False
        Me.Header_pnl_SG_dY_Pic.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemPicture
        Me.Header_pnl_SG_dY_Pic.XY_Position_auf_Detailview = New System.Drawing.Rectangle(0, 0, 0, 0)
        '
        'Header_pnl_SG_dY
        '
        Me.Header_pnl_SG_dY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_dY.ItemWidth = 100
        Me.Header_pnl_SG_dY.Label = "ΔY:"
        Me.Header_pnl_SG_dY.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_dY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_dY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header_pnl_SG_dY.Name = "Header_pnl_SG_dY"
        Me.Header_pnl_SG_dY.NewLine = False
        Me.Header_pnl_SG_dY.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
        Me.Header_pnl_SG_dY.Text = "12345.123"
        Me.Header_pnl_SG_dY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_dY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Header_pnl_SG_dX_Pic
        '
        Me.Header_pnl_SG_dX_Pic.AutoTransparent = True
        Me.Header_pnl_SG_dX_Pic.Enabled = False
        Me.Header_pnl_SG_dX_Pic.freie_Positionierung = False
        Me.Header_pnl_SG_dX_Pic.Image = CType(resources.GetObject("Header_pnl_SG_dX_Pic.Image"), System.Drawing.Bitmap)
        Me.Header_pnl_SG_dX_Pic.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_dX_Pic.ItemWidth = 0
        Me.Header_pnl_SG_dX_Pic.LabelWidth = 0
        Me.Header_pnl_SG_dX_Pic.Name = "Header_pnl_SG_dX_Pic"
        Me.Header_pnl_SG_dX_Pic.NewLine = False
        Me.Header_pnl_SG_dX_Pic.Stretch_Image = False
        Me.Header_pnl_SG_dX_Pic.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemPicture
        Me.Header_pnl_SG_dX_Pic.XY_Position_auf_Detailview = New System.Drawing.Rectangle(0, 0, 0, 0)
        '
        'Header_pnl_SG_dX
        '
        Me.Header_pnl_SG_dX.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_dX.ItemWidth = 100
        Me.Header_pnl_SG_dX.Label = "ΔX:"
        Me.Header_pnl_SG_dX.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_dX.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_dX.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header_pnl_SG_dX.Name = "Header_pnl_SG_dX"
        Me.Header_pnl_SG_dX.NewLine = False
        Me.Header_pnl_SG_dX.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
        Me.Header_pnl_SG_dX.Text = "12345.123"
        Me.Header_pnl_SG_dX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_dX.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Header_pnl_SG_dZ_Pic
        '
        Me.Header_pnl_SG_dZ_Pic.AutoTransparent = True
        Me.Header_pnl_SG_dZ_Pic.Enabled = False
        Me.Header_pnl_SG_dZ_Pic.freie_Positionierung = False
        Me.Header_pnl_SG_dZ_Pic.Image = CType(resources.GetObject("Header_pnl_SG_dZ_Pic.Image"), System.Drawing.Bitmap)
        Me.Header_pnl_SG_dZ_Pic.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_dZ_Pic.ItemWidth = 0
        Me.Header_pnl_SG_dZ_Pic.LabelWidth = 0
        Me.Header_pnl_SG_dZ_Pic.Name = "Header_pnl_SG_dZ_Pic"
        Me.Header_pnl_SG_dZ_Pic.NewLine = False
        Me.Header_pnl_SG_dZ_Pic.Stretch_Image = False
        Me.Header_pnl_SG_dZ_Pic.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemPicture
        Me.Header_pnl_SG_dZ_Pic.XY_Position_auf_Detailview = New System.Drawing.Rectangle(0, 0, 0, 0)
        '
        'Header_pnl_SG_dZ
        '
        Me.Header_pnl_SG_dZ.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_dZ.ItemWidth = 100
        Me.Header_pnl_SG_dZ.Label = "ΔZ:"
        Me.Header_pnl_SG_dZ.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_dZ.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_dZ.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header_pnl_SG_dZ.Name = "Header_pnl_SG_dZ"
        Me.Header_pnl_SG_dZ.NewLine = False
        Me.Header_pnl_SG_dZ.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
        Me.Header_pnl_SG_dZ.Text = "12345.123"
        Me.Header_pnl_SG_dZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_dZ.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item41
        '
        Me.Item41.Enabled = False
        Me.Item41.Height = 4
        Me.Item41.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item41.LabelWidth = 0
        Me.Item41.Name = "Item41"
        '
        'Item42
        '
        Me.Item42.Enabled = False
        Me.Item42.Height = 20
        Me.Item42.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item42.ItemWidth = 16
        Me.Item42.Name = "Item42"
        '
        'txtAchsabsteckung_LEH
        '
        Me.txtAchsabsteckung_LEH.AllowNoneValue = True
        Me.txtAchsabsteckung_LEH.Beschreibung_OnScreen_Tastatur = ""
        Me.txtAchsabsteckung_LEH.DecimalPlaces = 3
        Me.txtAchsabsteckung_LEH.DisplayFormat = "{0:0.000}"
        Me.txtAchsabsteckung_LEH.Disto_unterstützt = False
        Me.txtAchsabsteckung_LEH.Height = 20
        Me.txtAchsabsteckung_LEH.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAchsabsteckung_LEH.ItemWidth = 120
        Me.txtAchsabsteckung_LEH.Label = "&LEH:"
        Me.txtAchsabsteckung_LEH.LabelDrawShortcuts = True
        Me.txtAchsabsteckung_LEH.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtAchsabsteckung_LEH.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtAchsabsteckung_LEH.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtAchsabsteckung_LEH.LabelWidth = 30
        Me.txtAchsabsteckung_LEH.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.txtAchsabsteckung_LEH.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me.txtAchsabsteckung_LEH.Name = "txtAchsabsteckung_LEH"
        Me.txtAchsabsteckung_LEH.NewLine = False
        Me.txtAchsabsteckung_LEH.NoneText = ""
        Me.txtAchsabsteckung_LEH.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtAchsabsteckung_LEH.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.txtAchsabsteckung_LEH.UpDownWidth = 0
        '
        'Item45
        '
        Me.Item45.Enabled = False
        Me.Item45.Height = 20
        Me.Item45.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item45.ItemWidth = 26
        Me.Item45.LabelWidth = 0
        Me.Item45.Name = "Item45"
        Me.Item45.NewLine = False
        '
        'txtAchsabsteckung_SE
        '
        Me.txtAchsabsteckung_SE.AllowNoneValue = True
        Me.txtAchsabsteckung_SE.Beschreibung_OnScreen_Tastatur = ""
        Me.txtAchsabsteckung_SE.DecimalPlaces = 3
        Me.txtAchsabsteckung_SE.DisplayFormat = "{0:0.000}"
        Me.txtAchsabsteckung_SE.Disto_unterstützt = False
        Me.txtAchsabsteckung_SE.Height = 20
        Me.txtAchsabsteckung_SE.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAchsabsteckung_SE.ItemWidth = 110
        Me.txtAchsabsteckung_SE.Label = "&SE:"
        Me.txtAchsabsteckung_SE.LabelDrawShortcuts = True
        Me.txtAchsabsteckung_SE.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtAchsabsteckung_SE.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtAchsabsteckung_SE.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtAchsabsteckung_SE.LabelWidth = 20
        Me.txtAchsabsteckung_SE.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.txtAchsabsteckung_SE.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me.txtAchsabsteckung_SE.Name = "txtAchsabsteckung_SE"
        Me.txtAchsabsteckung_SE.NewLine = False
        Me.txtAchsabsteckung_SE.NoneText = ""
        Me.txtAchsabsteckung_SE.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtAchsabsteckung_SE.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.txtAchsabsteckung_SE.UpDownWidth = 0
        '
        'Item25
        '
        Me.Item25.Enabled = False
        Me.Item25.Height = 4
        Me.Item25.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item25.Name = "Item25"
        '
        'ItemÜbernehmenFrage
        '
        Me.ItemÜbernehmenFrage.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemÜbernehmenFrage.LabelWidth = 0
        Me.ItemÜbernehmenFrage.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.ItemÜbernehmenFrage.Name = "ItemÜbernehmenFrage"
        Me.ItemÜbernehmenFrage.Text = "Meßwerte / Koordinaten übernehmen?"
        Me.ItemÜbernehmenFrage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemÜbernehmenFrage.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ItemÜbernehmenFrage.Visible = False
        '
        'Header_pnl_SG_MessungLäuft
        '
        Me.Header_pnl_SG_MessungLäuft.ItemWidth = 240
        Me.Header_pnl_SG_MessungLäuft.LabelWidth = 60
        Me.Header_pnl_SG_MessungLäuft.Name = "Header_pnl_SG_MessungLäuft"
        Me.Header_pnl_SG_MessungLäuft.Text = "MESSUNG LÄUFT"
        Me.Header_pnl_SG_MessungLäuft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_pnl_SG_MessungLäuft.TextBackColor = System.Drawing.Color.Red
        Me.Header_pnl_SG_MessungLäuft.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_MessungLäuft.TextForeColor = System.Drawing.Color.Yellow
        Me.Header_pnl_SG_MessungLäuft.Visible = False
        '
        'Header_pnl_SG_Verbesserung
        '
        Me.Header_pnl_SG_Verbesserung.Enabled = False
        Me.Header_pnl_SG_Verbesserung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_Verbesserung.ItemWidth = 180
        Me.Header_pnl_SG_Verbesserung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header_pnl_SG_Verbesserung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_Verbesserung.LabelHeight = 0
        Me.Header_pnl_SG_Verbesserung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header_pnl_SG_Verbesserung.Name = "Header_pnl_SG_Verbesserung"
        Me.Header_pnl_SG_Verbesserung.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
        Me.Header_pnl_SG_Verbesserung.Text = "Lage zur letzten Aufnahme:"
        Me.Header_pnl_SG_Verbesserung.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Header_pnl_SG_Verbesserung.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Header_pnl_SG_Verbesserung.Visible = False
        '
        'Header_pnl_SG_VerbesserungPic
        '
        Me.Header_pnl_SG_VerbesserungPic.AutoTransparent = True
        Me.Header_pnl_SG_VerbesserungPic.Enabled = False
        Me.Header_pnl_SG_VerbesserungPic.freie_Positionierung = False
        Me.Header_pnl_SG_VerbesserungPic.Image = CType(resources.GetObject("Header_pnl_SG_VerbesserungPic.Image"), System.Drawing.Bitmap)
        Me.Header_pnl_SG_VerbesserungPic.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_VerbesserungPic.ItemWidth = 25
        Me.Header_pnl_SG_VerbesserungPic.LabelHeight = 0
        Me.Header_pnl_SG_VerbesserungPic.Name = "Header_pnl_SG_VerbesserungPic"
        Me.Header_pnl_SG_VerbesserungPic.NewLine = False
        Me.Header_pnl_SG_VerbesserungPic.Stretch_Image = False
        Me.Header_pnl_SG_VerbesserungPic.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
        Me.Header_pnl_SG_VerbesserungPic.Visible = False
        Me.Header_pnl_SG_VerbesserungPic.XY_Position_auf_Detailview = New System.Drawing.Rectangle(0, 0, 0, 0)
        '
        'Header_pnl_SG_Verbesserung2
        '
        Me.Header_pnl_SG_Verbesserung2.Enabled = False
        Me.Header_pnl_SG_Verbesserung2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_pnl_SG_Verbesserung2.LabelHeight = 0
        Me.Header_pnl_SG_Verbesserung2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header_pnl_SG_Verbesserung2.Name = "Header_pnl_SG_Verbesserung2"
        Me.Header_pnl_SG_Verbesserung2.NewLine = False
        Me.Header_pnl_SG_Verbesserung2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
        Me.Header_pnl_SG_Verbesserung2.Text = "-123,456"
        Me.Header_pnl_SG_Verbesserung2.Visible = False
        '
        'cmdAchsabsteckung_Meßwerte_neu_Messen
        '
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.BackColor = System.Drawing.Color.Silver
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.BorderColor = System.Drawing.Color.Black
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.CenterLeft
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.Location = New System.Drawing.Point(6, 152)
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.Name = "cmdAchsabsteckung_Meßwerte_neu_Messen"
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.Rechtsklick_möglich = False
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.Size = New System.Drawing.Size(78, 29)
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.TabIndex = 62
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.Text = "neu messen"
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.Visible = False
        Me.cmdAchsabsteckung_Meßwerte_neu_Messen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbsteckung_I
        '
        Me.cmdAbsteckung_I.BackColor = System.Drawing.Color.Silver
        Me.cmdAbsteckung_I.BorderColor = System.Drawing.Color.Black
        Me.cmdAbsteckung_I.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdAbsteckung_I.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbsteckung_I.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAbsteckung_I.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAbsteckung_I.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAbsteckung_I.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAbsteckung_I.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAbsteckung_I.ImageDefault = CType(resources.GetObject("cmdAbsteckung_I.ImageDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_I.ImageVgaDefault = CType(resources.GetObject("cmdAbsteckung_I.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_I.Location = New System.Drawing.Point(47, 85)
        Me.cmdAbsteckung_I.Name = "cmdAbsteckung_I"
        Me.cmdAbsteckung_I.Rechtsklick_möglich = False
        Me.cmdAbsteckung_I.Size = New System.Drawing.Size(36, 36)
        Me.cmdAbsteckung_I.TabIndex = 79
        Me.cmdAbsteckung_I.TabStop = False
        Me.cmdAbsteckung_I.Visible = False
        Me.cmdAbsteckung_I.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbsteckung_R
        '
        Me.cmdAbsteckung_R.BackColor = System.Drawing.Color.Silver
        Me.cmdAbsteckung_R.BorderColor = System.Drawing.Color.Black
        Me.cmdAbsteckung_R.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdAbsteckung_R.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbsteckung_R.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAbsteckung_R.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAbsteckung_R.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAbsteckung_R.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAbsteckung_R.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAbsteckung_R.ImageDefault = CType(resources.GetObject("cmdAbsteckung_R.ImageDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_R.ImageVgaDefault = CType(resources.GetObject("cmdAbsteckung_R.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_R.Location = New System.Drawing.Point(8, 85)
        Me.cmdAbsteckung_R.Name = "cmdAbsteckung_R"
        Me.cmdAbsteckung_R.Rechtsklick_möglich = False
        Me.cmdAbsteckung_R.Size = New System.Drawing.Size(36, 36)
        Me.cmdAbsteckung_R.TabIndex = 78
        Me.cmdAbsteckung_R.TabStop = False
        Me.cmdAbsteckung_R.Visible = False
        Me.cmdAbsteckung_R.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbsteckung_Übernehmen
        '
        Me.cmdAbsteckung_Übernehmen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbsteckung_Übernehmen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbsteckung_Übernehmen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdAbsteckung_Übernehmen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbsteckung_Übernehmen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbsteckung_Übernehmen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAbsteckung_Übernehmen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAbsteckung_Übernehmen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAbsteckung_Übernehmen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdAbsteckung_Übernehmen.ImageDefault = CType(resources.GetObject("cmdAbsteckung_Übernehmen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_Übernehmen.ImageVgaDefault = CType(resources.GetObject("cmdAbsteckung_Übernehmen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_Übernehmen.Location = New System.Drawing.Point(169, 184)
        Me.cmdAbsteckung_Übernehmen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbsteckung_Übernehmen.Name = "cmdAbsteckung_Übernehmen"
        Me.cmdAbsteckung_Übernehmen.Rechtsklick_möglich = False
        Me.cmdAbsteckung_Übernehmen.Size = New System.Drawing.Size(36, 24)
        Me.cmdAbsteckung_Übernehmen.StretchImage = True
        Me.cmdAbsteckung_Übernehmen.TabIndex = 82
        Me.cmdAbsteckung_Übernehmen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.CenterRight
        Me.cmdAbsteckung_Übernehmen.Visible = False
        Me.cmdAbsteckung_Übernehmen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbsteckung_Abbrechen
        '
        Me.cmdAbsteckung_Abbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbsteckung_Abbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbsteckung_Abbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdAbsteckung_Abbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbsteckung_Abbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbsteckung_Abbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAbsteckung_Abbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAbsteckung_Abbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAbsteckung_Abbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbsteckung_Abbrechen.ImageDefault = CType(resources.GetObject("cmdAbsteckung_Abbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_Abbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbsteckung_Abbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_Abbrechen.Location = New System.Drawing.Point(235, 184)
        Me.cmdAbsteckung_Abbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbsteckung_Abbrechen.Name = "cmdAbsteckung_Abbrechen"
        Me.cmdAbsteckung_Abbrechen.Rechtsklick_möglich = False
        Me.cmdAbsteckung_Abbrechen.Size = New System.Drawing.Size(36, 24)
        Me.cmdAbsteckung_Abbrechen.StretchImage = True
        Me.cmdAbsteckung_Abbrechen.TabIndex = 83
        Me.cmdAbsteckung_Abbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.CenterRight
        Me.cmdAbsteckung_Abbrechen.Visible = False
        Me.cmdAbsteckung_Abbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'ImageList_Messbutton_Spezialfunktionen
        '
        Me.ImageList_Messbutton_Spezialfunktionen.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList_Messbutton_Spezialfunktionen.Images.Clear()
        Me.ImageList_Messbutton_Spezialfunktionen.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        '
        'cmdAbsteckung_T
        '
        Me.cmdAbsteckung_T.BackColor = System.Drawing.Color.Silver
        Me.cmdAbsteckung_T.BorderColor = System.Drawing.Color.Black
        Me.cmdAbsteckung_T.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdAbsteckung_T.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbsteckung_T.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAbsteckung_T.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAbsteckung_T.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAbsteckung_T.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAbsteckung_T.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAbsteckung_T.ImageDefault = CType(resources.GetObject("cmdAbsteckung_T.ImageDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_T.ImageVgaDefault = CType(resources.GetObject("cmdAbsteckung_T.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbsteckung_T.Location = New System.Drawing.Point(86, 85)
        Me.cmdAbsteckung_T.Name = "cmdAbsteckung_T"
        Me.cmdAbsteckung_T.Rechtsklick_möglich = False
        Me.cmdAbsteckung_T.Size = New System.Drawing.Size(36, 36)
        Me.cmdAbsteckung_T.TabIndex = 85
        Me.cmdAbsteckung_T.TabStop = False
        Me.cmdAbsteckung_T.Visible = False
        Me.cmdAbsteckung_T.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAchse_Hinzu
        '
        Me.cmdAchse_Hinzu.BackColor = System.Drawing.Color.Silver
        Me.cmdAchse_Hinzu.BorderColor = System.Drawing.Color.Black
        Me.cmdAchse_Hinzu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdAchse_Hinzu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAchse_Hinzu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAchse_Hinzu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAchse_Hinzu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAchse_Hinzu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAchse_Hinzu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdAchse_Hinzu.ImageDefault = CType(resources.GetObject("cmdAchse_Hinzu.ImageDefault"), System.Drawing.Image)
        Me.cmdAchse_Hinzu.ImageVgaDefault = CType(resources.GetObject("cmdAchse_Hinzu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAchse_Hinzu.Location = New System.Drawing.Point(199, 18)
        Me.cmdAchse_Hinzu.MaxStretchImageSize = New System.Drawing.Size(18, 18)
        Me.cmdAchse_Hinzu.Name = "cmdAchse_Hinzu"
        Me.cmdAchse_Hinzu.Rechtsklick_möglich = False
        Me.cmdAchse_Hinzu.Size = New System.Drawing.Size(36, 19)
        Me.cmdAchse_Hinzu.StretchImage = True
        Me.cmdAchse_Hinzu.TabIndex = 87
        Me.cmdAchse_Hinzu.Visible = False
        Me.cmdAchse_Hinzu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAchse_Löschen
        '
        Me.cmdAchse_Löschen.BackColor = System.Drawing.Color.Silver
        Me.cmdAchse_Löschen.BorderColor = System.Drawing.Color.Black
        Me.cmdAchse_Löschen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdAchse_Löschen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAchse_Löschen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAchse_Löschen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAchse_Löschen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAchse_Löschen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAchse_Löschen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
        Me.cmdAchse_Löschen.ImageDefault = CType(resources.GetObject("cmdAchse_Löschen.ImageDefault"), System.Drawing.Image)
        Me.cmdAchse_Löschen.ImageVgaDefault = CType(resources.GetObject("cmdAchse_Löschen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAchse_Löschen.Location = New System.Drawing.Point(240, 18)
        Me.cmdAchse_Löschen.MaxStretchImageSize = New System.Drawing.Size(18, 18)
        Me.cmdAchse_Löschen.Name = "cmdAchse_Löschen"
        Me.cmdAchse_Löschen.Rechtsklick_möglich = False
        Me.cmdAchse_Löschen.Size = New System.Drawing.Size(36, 19)
        Me.cmdAchse_Löschen.StretchImage = True
        Me.cmdAchse_Löschen.TabIndex = 88
        Me.cmdAchse_Löschen.Visible = False
        Me.cmdAchse_Löschen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAchse_Maße
        '
        Me.cmdAchse_Maße.BackColor = System.Drawing.Color.Silver
        Me.cmdAchse_Maße.BorderColor = System.Drawing.Color.Black
        Me.cmdAchse_Maße.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdAchse_Maße.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAchse_Maße.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAchse_Maße.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAchse_Maße.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAchse_Maße.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAchse_Maße.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAchse_Maße.Location = New System.Drawing.Point(281, 18)
        Me.cmdAchse_Maße.MaxStretchImageSize = New System.Drawing.Size(18, 18)
        Me.cmdAchse_Maße.Name = "cmdAchse_Maße"
        Me.cmdAchse_Maße.Rechtsklick_möglich = False
        Me.cmdAchse_Maße.Size = New System.Drawing.Size(36, 19)
        Me.cmdAchse_Maße.StretchImage = True
        Me.cmdAchse_Maße.TabIndex = 90
        Me.cmdAchse_Maße.Text = "..."
        Me.cmdAchse_Maße.Visible = False
        Me.cmdAchse_Maße.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BackColor = System.Drawing.SystemColors.Window
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer)), System.Drawing.Color.White, Renvaren.Controls.DetailView.FillDirection.ToRight)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.HeaderTitel2)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.Item23)
        Me.DetailView1.Items.Add(Me.chkFortgesetzteMessung)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.chkFreieStationierung)
        Me.DetailView1.Items.Add(Me.Item32)
        Me.DetailView1.Items.Add(Me.cmdPNR_1)
        Me.DetailView1.Items.Add(Me.txtPNR_1)
        Me.DetailView1.Items.Add(Me.Item1_XY)
        Me.DetailView1.Items.Add(Me.Header1Pkt_Y)
        Me.DetailView1.Items.Add(Me.Header1Pkt_X)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.txtBeobachter)
        Me.DetailView1.Items.Add(Me.Item33)
        Me.DetailView1.Items.Add(Me.txtBemerkungStandpunkt)
        Me.DetailView1.Items.Add(Me.Item10)
        Me.DetailView1.Items.Add(Me.cmbTopografieModus)
        Me.DetailView1.Items.Add(Me.Item48)
        Me.DetailView1.Items.Add(Me.chkMitHöhenberechnung)
        Me.DetailView1.Items.Add(Me.txtInstrumentenhöhe)
        Me.DetailView1.Items.Add(Me.Item40)
        Me.DetailView1.Items.Add(Me.txtStandpunkthöhe)
        Me.DetailView1.Items.Add(Me.Item49)
        Me.DetailView1.Items.Add(Me.Item36)
        Me.DetailView1.Items.Add(Me.cmdSeiteWechseln)
        Me.DetailView1.Items.Add(Me.Item38)
        Me.DetailView1.Items.Add(Me.cmdNeuAuswerten)
        Me.DetailView1.Items.Add(Me.ItemPageBreak1)
        Me.DetailView1.Items.Add(Me.HeaderNeupunkte)
        Me.DetailView1.Items.Add(Me.cmdNeupunktePosition)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.cmbPunktcode)
        Me.DetailView1.Items.Add(Me.txtReflektorhöhe)
        Me.DetailView1.Items.Add(Me.Item50)
        Me.DetailView1.Items.Add(Me.cmdPNR_N)
        Me.DetailView1.Items.Add(Me.txtPNR_N)
        Me.DetailView1.Items.Add(Me.HeaderMessung)
        Me.DetailView1.Items.Add(Me.Item44)
        Me.DetailView1.Items.Add(Me.Item51)
        Me.DetailView1.Items.Add(Me.txtS)
        Me.DetailView1.Items.Add(Me.Item52)
        Me.DetailView1.Items.Add(Me.txtR)
        Me.DetailView1.Items.Add(Me.Item53)
        Me.DetailView1.Items.Add(Me.txtZ)
        Me.DetailView1.Items.Add(Me.Item43)
        Me.DetailView1.Items.Add(Me.txtBemerkungZielpunkt)
        Me.DetailView1.Items.Add(Me.Item7)
        Me.DetailView1.Items.Add(Me.txtSY)
        Me.DetailView1.Items.Add(Me.txtABM)
        Me.DetailView1.Items.Add(Me.txtSE)
        Me.DetailView1.Items.Add(Me.Item46)
        Me.DetailView1.Items.Add(Me.txtGST)
        Me.DetailView1.Items.Add(Me.txtDES)
        Me.DetailView1.Items.Add(Me.txtLEH)
        Me.DetailView1.Items.Add(Me.Item47)
        Me.DetailView1.Items.Add(Me.txtKST)
        Me.DetailView1.Items.Add(Me.cmbOA)
        Me.DetailView1.Items.Add(Me.ItemAGLinienartOben)
        Me.DetailView1.Items.Add(Me.ItmAGLinienart)
        Me.DetailView1.Items.Add(Me.ItemAGLinienartUnten)
        Me.DetailView1.Items.Add(Me.Item11)
        Me.DetailView1.Items.Add(Me.txtSE_Hochformat)
        Me.DetailView1.Items.Add(Me.txtLEH_Hochformat)
        Me.DetailView1.Items.Add(Me.ItemPageBreak2)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckung)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungPosition)
        Me.DetailView1.Items.Add(Me.Item19)
        Me.DetailView1.Items.Add(Me.cmdPNR_Absteckung)
        Me.DetailView1.Items.Add(Me.txtPNR_Absteckung)
        Me.DetailView1.Items.Add(Me.ItemAbst_XY)
        Me.DetailView1.Items.Add(Me.HeaderAbstPkt_Y)
        Me.DetailView1.Items.Add(Me.HeaderAbstPkt_X)
        Me.DetailView1.Items.Add(Me.Item18)
        Me.DetailView1.Items.Add(Me.Item16)
        Me.DetailView1.Items.Add(Me.Item17)
        Me.DetailView1.Items.Add(Me.Item20)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungStrecke)
        Me.DetailView1.Items.Add(Me.cmdAbsteckung_Anfahren)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungRichtung)
        Me.DetailView1.Items.Add(Me.Item30)
        Me.DetailView1.Items.Add(Me.Item29)
        Me.DetailView1.Items.Add(Me.Item31)
        Me.DetailView1.Items.Add(Me.Item15)
        Me.DetailView1.Items.Add(Me.txtAbsteckung_RH)
        Me.DetailView1.Items.Add(Me.HeaderMessungAbsteckmodus)
        Me.DetailView1.Items.Add(Me.Item35)
        Me.DetailView1.Items.Add(Me.Item28)
        Me.DetailView1.Items.Add(Me.txtAbsteckung_LEH)
        Me.DetailView1.Items.Add(Me.ItemPicture_Dummy2)
        Me.DetailView1.Items.Add(Me.txtAbsteckung_SE)
        Me.DetailView1.Items.Add(Me.Item37)
        Me.DetailView1.Items.Add(Me.Item39)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDQPic)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDQ)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDLPic)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDL)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDZPic)
        Me.DetailView1.Items.Add(Me.HeaderAbsteckungDZ)
        Me.DetailView1.Items.Add(Me.Item21)
        Me.DetailView1.Items.Add(Me.Item22)
        Me.DetailView1.Items.Add(Me.Item34)
        Me.DetailView1.Items.Add(Me.ItemPicture_Dummy)
        Me.DetailView1.Items.Add(Me.txtAbsteckung_SY)
        Me.DetailView1.Items.Add(Me.txtAbsteckung_Bemerkung)
        Me.DetailView1.Items.Add(Me.ItemPageBreak4)
        Me.DetailView1.Items.Add(Me.HeaderAchsabsteckung)
        Me.DetailView1.Items.Add(Me.HeaderAchsabsteckung2)
        Me.DetailView1.Items.Add(Me.Item9)
        Me.DetailView1.Items.Add(Me.cmbAchse)
        Me.DetailView1.Items.Add(Me.Item55)
        Me.DetailView1.Items.Add(Me.Item56)
        Me.DetailView1.Items.Add(Me.Item57)
        Me.DetailView1.Items.Add(Me.cmdSG_Punkt_A)
        Me.DetailView1.Items.Add(Me.txtSG_Punkt_A)
        Me.DetailView1.Items.Add(Me.ItemSGA_XY)
        Me.DetailView1.Items.Add(Me.HeaderAPkt_Y)
        Me.DetailView1.Items.Add(Me.HeaderAPkt_X)
        Me.DetailView1.Items.Add(Me.Item12)
        Me.DetailView1.Items.Add(Me.cmdSG_Punkt_E)
        Me.DetailView1.Items.Add(Me.txtSG_Punkt_E)
        Me.DetailView1.Items.Add(Me.ItemSGE_XY)
        Me.DetailView1.Items.Add(Me.HeaderEPkt_Y)
        Me.DetailView1.Items.Add(Me.HeaderEPkt_X)
        Me.DetailView1.Items.Add(Me.Item13)
        Me.DetailView1.Items.Add(Me.HeaderSG_Länge)
        Me.DetailView1.Items.Add(Me.HeaderSG_Winkel)
        Me.DetailView1.Items.Add(Me.Item14)
        Me.DetailView1.Items.Add(Me.txtSG_Sollwert_Y)
        Me.DetailView1.Items.Add(Me.txtSG_Sollwert_X)
        Me.DetailView1.Items.Add(Me.Item54)
        Me.DetailView1.Items.Add(Me.txtSG_Sollwert_Z)
        Me.DetailView1.Items.Add(Me.Item24)
        Me.DetailView1.Items.Add(Me.HeaderSG_Strecke)
        Me.DetailView1.Items.Add(Me.HeaderSG_Richtung)
        Me.DetailView1.Items.Add(Me.ItemPageBreak3)
        Me.DetailView1.LabelWidth = 49
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagerHeight = 28
        Me.DetailView1.PagesNoPrefix = False
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.TabBar
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseClickVisualize = True
        Me.DetailView1.UseGradient = True
        '
        'HeaderTitel
        '
        Me.HeaderTitel.Enabled = False
        Me.HeaderTitel.Height = 0
        Me.HeaderTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel.Label = "Polarpunktberechnung"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
        Me.HeaderTitel.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderTitel2
        '
        Me.HeaderTitel2.Enabled = False
        Me.HeaderTitel2.Height = 0
        Me.HeaderTitel2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel2.ItemWidth = 130
        Me.HeaderTitel2.Label = "Standpunkt"
        Me.HeaderTitel2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderTitel2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderTitel2.Name = "HeaderTitel2"
        Me.HeaderTitel2.NewLine = False
        Me.HeaderTitel2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ItemColors
        Me.HeaderTitel2.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 2
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.Name = "Item8"
    End Sub

End Class
