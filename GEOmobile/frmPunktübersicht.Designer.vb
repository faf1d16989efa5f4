<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPunktübersicht
    Inherits MideVo_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPunktübersicht))
        Me.GridPunkte = New Renvaren.Controls.SmartGrid.SmartGrid()
        Me.Column0 = New Renvaren.Controls.SmartGrid.Column()
        Me.Column1 = New Renvaren.Controls.SmartGrid.Column()
        Me.Column2 = New Renvaren.Controls.SmartGrid.Column()
        Me.Column3 = New Renvaren.Controls.SmartGrid.Column()
        Me.Column4 = New Renvaren.Controls.SmartGrid.Column()
        Me.VScrollBar1 = New Renvaren.Controls.ScrollBar.VScrollBar()
        Me.ScrollBarButton1 = New Renvaren.Controls.ScrollBar.ScrollBarButton()
        Me.ScrollBarThumb1 = New Renvaren.Controls.ScrollBar.ScrollBarThumb()
        Me.Style1 = New Renvaren.Controls.SmartGrid.Style()
        Me.Style_Neupunkt = New Renvaren.Controls.SmartGrid.Style()
        Me.cmdFilter = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdSchließen = New MideVo_Controls.ImageButton_MideVo()
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.HeaderTitel2 = New Renvaren.Controls.DetailView.Item()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNR_Suche = New ItemTextBox_MideVo()
        Me.cmdLöschen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdHinzu = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdSuchrichtung = New MideVo_Controls.ImageButton_MideVo()
        Me.GridPunkte.SuspendLayout
        CType(Me.cmdFilter,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.cmdSchließen,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.cmdLöschen,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.cmdHinzu,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.cmdSuchrichtung,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'GridPunkte
        '
        Me.GridPunkte.AllowResize = false
        Me.GridPunkte.Columns.Add(Me.Column0)
        Me.GridPunkte.Columns.Add(Me.Column1)
        Me.GridPunkte.Columns.Add(Me.Column2)
        Me.GridPunkte.Columns.Add(Me.Column3)
        Me.GridPunkte.Columns.Add(Me.Column4)
        Me.GridPunkte.Controls.Add(Me.VScrollBar1)
        Me.GridPunkte.FullRowSelect = true
        Me.GridPunkte.GridLineColor = System.Drawing.Color.Silver
        Me.GridPunkte.HeaderBackColor = System.Drawing.Color.WhiteSmoke
        Me.GridPunkte.HeaderForeColor = System.Drawing.Color.Black
        Me.GridPunkte.HeaderVistaStyle = true
        Me.GridPunkte.Location = New System.Drawing.Point(0, 46)
        Me.GridPunkte.Name = "GridPunkte"
        Me.GridPunkte.RowHeight = 18
        Me.GridPunkte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(18, New String() {"N 1234567890123456", "32311861.120", "5661022.452", "2200", "N 123456789012345678"}))
        Me.GridPunkte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridPunkte.ScrollHeight = 15
        Me.GridPunkte.ScrollWidth = 15
        Me.GridPunkte.Size = New System.Drawing.Size(320, 153)
        Me.GridPunkte.Styles.Add(Me.Style1)
        Me.GridPunkte.Styles.Add(Me.Style_Neupunkt)
        Me.GridPunkte.TabIndex = 2
        Me.GridPunkte.Text = "SmartGrid1"
        Me.GridPunkte.TouchScrolling = true
        Me.GridPunkte.VScrollBar = Me.VScrollBar1
        '
        'Column0
        '
        Me.Column0.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        Me.Column0.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
        Me.Column0.CustomizeCells = true
        Me.Column0.HeaderText = "PNR"
        Me.Column0.MinimumWidth = 116
        Me.Column0.Name = "Column0"
        Me.Column0.Width = 119
        '
        'Column1
        '
        Me.Column1.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        Me.Column1.AlternatingStyle = "Style1"
        Me.Column1.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
        Me.Column1.CustomizeCells = true
        Me.Column1.HeaderText = "Y"
        Me.Column1.MinimumWidth = 78
        Me.Column1.Name = "Column1"
        Me.Column1.SelectionStyle = "Style1"
        Me.Column1.Style = "Style1"
        Me.Column1.Width = 78
        '
        'Column2
        '
        Me.Column2.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        Me.Column2.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
        Me.Column2.CustomizeCells = true
        Me.Column2.HeaderText = "X"
        Me.Column2.MinimumWidth = 72
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 72
        '
        'Column3
        '
        Me.Column3.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        Me.Column3.AlternatingStyle = "Style1"
        Me.Column3.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
        Me.Column3.CustomizeCells = true
        Me.Column3.HeaderText = "GST"
        Me.Column3.MinimumWidth = 35
        Me.Column3.Name = "Column3"
        Me.Column3.SelectionStyle = "Style1"
        Me.Column3.Style = "Style1"
        Me.Column3.Width = 35
        '
        'Column4
        '
        Me.Column4.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
        Me.Column4.FillWeight = 1!
        Me.Column4.GridLine = false
        Me.Column4.MinimumWidth = 0
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 0
        '
        'VScrollBar1
        '
        Me.VScrollBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.VScrollBar1.DownButton = Me.ScrollBarButton1
        Me.VScrollBar1.Font = New System.Drawing.Font("Tahoma", 8!, System.Drawing.FontStyle.Regular)
        Me.VScrollBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.VScrollBar1.LargeChange = CType(0,Long)
        Me.VScrollBar1.Location = New System.Drawing.Point(305, 0)
        Me.VScrollBar1.Maximum = CType(0,Long)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(15, 153)
        Me.VScrollBar1.SmallChange = CType(0,Long)
        Me.VScrollBar1.TabIndex = 77
        Me.VScrollBar1.TabStop = false
        Me.VScrollBar1.Thumb = Me.ScrollBarThumb1
        Me.VScrollBar1.UpButton = Me.ScrollBarButton1
        '
        'ScrollBarButton1
        '
        Me.ScrollBarButton1.Color = System.Drawing.Color.Silver
        '
        'ScrollBarThumb1
        '
        Me.ScrollBarThumb1.Color = System.Drawing.Color.Silver
        '
        'Style1
        '
        Me.Style1.Name = "Style1"
        Me.Style1.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        '
        'Style_Neupunkt
        '
        Me.Style_Neupunkt.ForeColor = System.Drawing.Color.Red
        Me.Style_Neupunkt.Name = "Style_Neupunkt"
        Me.Style_Neupunkt.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        '
        'cmdFilter
        '
        Me.cmdFilter.BackColor = System.Drawing.Color.Silver
        Me.cmdFilter.BorderColor = System.Drawing.Color.Black
        Me.cmdFilter.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundRect
        Me.cmdFilter.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdFilter.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.cmdFilter.ForeColor = System.Drawing.Color.Black
        Me.cmdFilter.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ForwardDiagonal)
        Me.cmdFilter.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToLeft)
        Me.cmdFilter.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ForwardDiagonal)
        Me.cmdFilter.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdFilter.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdFilter.ImageDefault = CType(resources.GetObject("cmdFilter.ImageDefault"),System.Drawing.Image)
        Me.cmdFilter.ImageVgaDefault = CType(resources.GetObject("cmdFilter.ImageVgaDefault"),System.Drawing.Image)
        Me.cmdFilter.Location = New System.Drawing.Point(3, 205)
        Me.cmdFilter.MaxStretchImageSize = New System.Drawing.Size(26, 26)
        Me.cmdFilter.Name = "cmdFilter"
        Me.cmdFilter.Rechtsklick_möglich = false
        Me.cmdFilter.Size = New System.Drawing.Size(80, 32)
        Me.cmdFilter.StretchImage = true
        Me.cmdFilter.TabIndex = 71
        Me.cmdFilter.Text = "[F]ilter"
        Me.cmdFilter.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdFilter.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdSchließen
        '
        Me.cmdSchließen.BackColor = System.Drawing.Color.Silver
        Me.cmdSchließen.BorderColor = System.Drawing.Color.Black
        Me.cmdSchließen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundRect
        Me.cmdSchließen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSchließen.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.cmdSchließen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ForwardDiagonal)
        Me.cmdSchließen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToLeft)
        Me.cmdSchließen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ForwardDiagonal)
        Me.cmdSchließen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdSchließen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdSchließen.ImageDefault = CType(resources.GetObject("cmdSchließen.ImageDefault"),System.Drawing.Image)
        Me.cmdSchließen.ImageVgaDefault = CType(resources.GetObject("cmdSchließen.ImageVgaDefault"),System.Drawing.Image)
        Me.cmdSchließen.Location = New System.Drawing.Point(229, 205)
        Me.cmdSchließen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdSchließen.Name = "cmdSchließen"
        Me.cmdSchließen.Rechtsklick_möglich = false
        Me.cmdSchließen.Size = New System.Drawing.Size(88, 32)
        Me.cmdSchließen.TabIndex = 72
        Me.cmdSchließen.Text = "Schließen"
        Me.cmdSchließen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdSchließen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = true
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = true
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.WhiteSmoke, Renvaren.Controls.DetailView.FillDirection.ForwardDiagonal)
        Me.DetailView1.GradientColor_erzwingen = false
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.HeaderTitel2)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.txtPNR_Suche)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.TabStop = false
        Me.DetailView1.UseGradient = true
        '
        'HeaderTitel
        '
        Me.HeaderTitel.Enabled = false
        Me.HeaderTitel.Height = 0
        Me.HeaderTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel.ItemWidth = 190
        Me.HeaderTitel.Label = "Punktliste [LST 123]"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234,Byte),Integer), CType(CType(186,Byte),Integer), CType(CType(139,Byte),Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'HeaderTitel2
        '
        Me.HeaderTitel2.Enabled = false
        Me.HeaderTitel2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel2.Label = "Pkt 1234 von 9999"
        Me.HeaderTitel2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234,Byte),Integer), CType(CType(186,Byte),Integer), CType(CType(139,Byte),Integer))
        Me.HeaderTitel2.LabelFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Regular)
        Me.HeaderTitel2.LabelWidth = 160
        Me.HeaderTitel2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderTitel2.Name = "HeaderTitel2"
        Me.HeaderTitel2.NewLine = false
        Me.HeaderTitel2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.LeftRightText
        Me.HeaderTitel2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HeaderTitel2.TextFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Regular)
        '
        'Item2
        '
        Me.Item2.Enabled = false
        Me.Item2.Height = 3
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'txtPNR_Suche
        '
        Me.txtPNR_Suche.Beschreibung_OnScreen_Tastatur = "PNR suchen:"
        Me.txtPNR_Suche.Disto_unterstützt = false
        Me.txtPNR_Suche.Height = 22
        Me.txtPNR_Suche.ist_PNR_Feld = true
        Me.txtPNR_Suche.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPNR_Suche.LabelDrawShortcuts = true
        Me.txtPNR_Suche.LabelFont = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Bold)
        Me.txtPNR_Suche.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_Suche.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_Suche.LabelWidth = 130
        Me.txtPNR_Suche.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPNR_Suche.MaxLength = 18
        Me.txtPNR_Suche.Name = "txtPNR_Suche"
        Me.txtPNR_Suche.PNR_AltNeu_Einfärbung = false
        Me.txtPNR_Suche.TextFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Regular)
        '
        'cmdLöschen
        '
        Me.cmdLöschen.BackColor = System.Drawing.Color.Silver
        Me.cmdLöschen.BorderColor = System.Drawing.Color.Black
        Me.cmdLöschen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundRect
        Me.cmdLöschen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLöschen.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.cmdLöschen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ForwardDiagonal)
        Me.cmdLöschen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToLeft)
        Me.cmdLöschen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ForwardDiagonal)
        Me.cmdLöschen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
        Me.cmdLöschen.ImageDefault = CType(resources.GetObject("cmdLöschen.ImageDefault"),System.Drawing.Image)
        Me.cmdLöschen.ImageVgaDefault = CType(resources.GetObject("cmdLöschen.ImageVgaDefault"),System.Drawing.Image)
        Me.cmdLöschen.Location = New System.Drawing.Point(160, 205)
        Me.cmdLöschen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLöschen.Name = "cmdLöschen"
        Me.cmdLöschen.Rechtsklick_möglich = false
        Me.cmdLöschen.Size = New System.Drawing.Size(60, 32)
        Me.cmdLöschen.TabIndex = 75
        Me.cmdLöschen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdHinzu
        '
        Me.cmdHinzu.BackColor = System.Drawing.Color.Silver
        Me.cmdHinzu.BorderColor = System.Drawing.Color.Black
        Me.cmdHinzu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundRect
        Me.cmdHinzu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdHinzu.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
        Me.cmdHinzu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ForwardDiagonal)
        Me.cmdHinzu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToLeft)
        Me.cmdHinzu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ForwardDiagonal)
        Me.cmdHinzu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdHinzu.ImageDefault = CType(resources.GetObject("cmdHinzu.ImageDefault"),System.Drawing.Image)
        Me.cmdHinzu.ImageVgaDefault = CType(resources.GetObject("cmdHinzu.ImageVgaDefault"),System.Drawing.Image)
        Me.cmdHinzu.Location = New System.Drawing.Point(91, 205)
        Me.cmdHinzu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdHinzu.Name = "cmdHinzu"
        Me.cmdHinzu.Rechtsklick_möglich = false
        Me.cmdHinzu.Size = New System.Drawing.Size(60, 32)
        Me.cmdHinzu.TabIndex = 74
        Me.cmdHinzu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdSuchrichtung
        '
        Me.cmdSuchrichtung.BackColor = System.Drawing.Color.Silver
        Me.cmdSuchrichtung.BorderColor = System.Drawing.Color.Black
        Me.cmdSuchrichtung.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundRect
        Me.cmdSuchrichtung.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSuchrichtung.Font = New System.Drawing.Font("Tahoma", 8!, System.Drawing.FontStyle.Regular)
        Me.cmdSuchrichtung.ForeColor = System.Drawing.Color.Black
        Me.cmdSuchrichtung.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ForwardDiagonal)
        Me.cmdSuchrichtung.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToLeft)
        Me.cmdSuchrichtung.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ForwardDiagonal)
        Me.cmdSuchrichtung.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdSuchrichtung.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdSuchrichtung.Location = New System.Drawing.Point(3, 20)
        Me.cmdSuchrichtung.MaxStretchImageSize = New System.Drawing.Size(26, 26)
        Me.cmdSuchrichtung.Name = "cmdSuchrichtung"
        Me.cmdSuchrichtung.Rechtsklick_möglich = false
        Me.cmdSuchrichtung.Size = New System.Drawing.Size(131, 20)
        Me.cmdSuchrichtung.StretchImage = true
        Me.cmdSuchrichtung.TabIndex = 76
        Me.cmdSuchrichtung.Text = "PNR von rechts suchen:"
        Me.cmdSuchrichtung.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'frmPunktübersicht
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = true
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = false
        Me.Controls.Add(Me.cmdSuchrichtung)
        Me.Controls.Add(Me.cmdLöschen)
        Me.Controls.Add(Me.cmdHinzu)
        Me.Controls.Add(Me.cmdSchließen)
        Me.Controls.Add(Me.cmdFilter)
        Me.Controls.Add(Me.GridPunkte)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmPunktübersicht"
        Me.Text = "frmPunktübersicht"
        Me.GridPunkte.ResumeLayout(false)
        CType(Me.cmdFilter,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cmdSchließen,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cmdLöschen,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cmdHinzu,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cmdSuchrichtung,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents GridPunkte As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents Column0 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column1 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column2 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column3 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Style1 As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents Style_Neupunkt As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents cmdFilter As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdSchließen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtPNR_Suche As ItemTextBox_MideVo
    Friend WithEvents HeaderTitel2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdLöschen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdHinzu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Column4 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents cmdSuchrichtung As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents VScrollBar1 As Renvaren.Controls.ScrollBar.VScrollBar
    Friend WithEvents ScrollBarButton1 As Renvaren.Controls.ScrollBar.ScrollBarButton
    Friend WithEvents ScrollBarThumb1 As Renvaren.Controls.ScrollBar.ScrollBarThumb
End Class
