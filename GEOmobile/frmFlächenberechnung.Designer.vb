<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFlächenberechnung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFlächenberechnung))
        Me.SmartGrid1 = New Renvaren.Controls.SmartGrid.SmartGrid()
        Me.colPNR = New Renvaren.Controls.SmartGrid.Column()
        Me.NumericUpDown1 = New Renvaren.Controls.NumericUpDown.NumericUpDown()
        Me.colStrecke = New Renvaren.Controls.SmartGrid.Column()
        Me.colRadius = New Renvaren.Controls.SmartGrid.Column()
        Me.VScrollBar1 = New Renvaren.Controls.ScrollBar.VScrollBar()
        Me.HScrollBar1 = New Renvaren.Controls.ScrollBar.HScrollBar()
        Me.StylePNR = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleStreckeRadius = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleTitel = New Renvaren.Controls.SmartGrid.Style()
        Me.StylePNR_Neupunkt = New Renvaren.Controls.SmartGrid.Style()
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.ItemPicture_Speichern1 = New ItemPicture_MideVo()
        Me.ItemPicture_Speichern2 = New ItemPicture_MideVo()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdMenüEnde = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdMenüNeueFläche = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdMenüKorrektur = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdMenüGrafik = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdMenüBerechnen = New MideVo_Controls.ImageButton_MideVo()
        Me.txtFläche_Reduktion = New MideVo_Controls.Textbox_MideVo()
        Me.txtFläche = New MideVo_Controls.Textbox_MideVo()
        Me.DetailView2 = New DetailView_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.lbFläche = New Renvaren.Controls.DetailView.Item()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.lbReduktion = New Renvaren.Controls.DetailView.Item()
        Me.ScrollBarThumb1 = New Renvaren.Controls.ScrollBar.ScrollBarThumb()
        Me.ScrollBarButton1 = New Renvaren.Controls.ScrollBar.ScrollBarButton()
        Me.SmartGrid1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cmdMenüEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMenüNeueFläche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMenüKorrektur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMenüGrafik, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMenüBerechnen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SmartGrid1
        '
        Me.SmartGrid1.Columns.Add(Me.colPNR)
        Me.SmartGrid1.Columns.Add(Me.colStrecke)
        Me.SmartGrid1.Columns.Add(Me.colRadius)
        Me.SmartGrid1.Controls.Add(Me.VScrollBar1)
        Me.SmartGrid1.Controls.Add(Me.HScrollBar1)
        Me.SmartGrid1.Controls.Add(Me.NumericUpDown1)
        Me.SmartGrid1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.SmartGrid1.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.SmartGrid1.HeaderVistaStyle = True
        Me.SmartGrid1.HScrollBar = Me.HScrollBar1
        Me.SmartGrid1.Location = New System.Drawing.Point(0, 16)
        Me.SmartGrid1.Name = "SmartGrid1"
        Me.SmartGrid1.RowHeight = 40
        Me.SmartGrid1.SelectionVistaStyle = True
        Me.SmartGrid1.Size = New System.Drawing.Size(320, 171)
        Me.SmartGrid1.Styles.Add(Me.StylePNR)
        Me.SmartGrid1.Styles.Add(Me.StyleStreckeRadius)
        Me.SmartGrid1.Styles.Add(Me.StyleTitel)
        Me.SmartGrid1.Styles.Add(Me.StylePNR_Neupunkt)
        Me.SmartGrid1.TabIndex = 1
        Me.SmartGrid1.VScrollBar = Me.VScrollBar1
        '
        'colPNR
        '
        Me.colPNR.AlternatingStyle = "StylePNR"
        Me.colPNR.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
        Me.colPNR.CellEdit = Renvaren.Controls.SmartGrid.CellEditType.Textbox
        Me.colPNR.CellEditCustomControl = Me.NumericUpDown1
        Me.colPNR.CustomizeCells = True
        Me.colPNR.EditMode = Renvaren.Controls.SmartGrid.EditMode.Always
        Me.colPNR.HeaderStyle = "StyleTitel"
        Me.colPNR.HeaderText = "Punktnummer"
        Me.colPNR.Name = "colPNR"
        Me.colPNR.SelectionStyle = "StylePNR"
        Me.colPNR.Style = "StylePNR"
        Me.colPNR.Width = 167
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.AllowNoneValue = True
        Me.NumericUpDown1.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NumericUpDown1.Location = New System.Drawing.Point(160, 116)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {1874919423, 2328306, 0, 0})
        Me.NumericUpDown1.MinusButton.BackColor = System.Drawing.SystemColors.Window
        Me.NumericUpDown1.MinusButton.BorderStyle = Renvaren.Controls.NumericUpDown.RenvarenBorderStyle.None
        Me.NumericUpDown1.MinusButton.Visible = False
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.NoneText = ""
        Me.NumericUpDown1.PlusButton.BackColor = System.Drawing.SystemColors.Window
        Me.NumericUpDown1.PlusButton.BorderStyle = Renvaren.Controls.NumericUpDown.RenvarenBorderStyle.None
        Me.NumericUpDown1.PlusButton.Visible = False
        Me.NumericUpDown1.Size = New System.Drawing.Size(88, 18)
        Me.NumericUpDown1.TabIndex = 2
        Me.NumericUpDown1.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.LeftRight
        Me.NumericUpDown1.Visible = False
        '
        'colStrecke
        '
        Me.colStrecke.AlternatingStyle = "StyleStreckeRadius"
        Me.colStrecke.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.FitToCellsAndHeader
        Me.colStrecke.HeaderStyle = "StyleTitel"
        Me.colStrecke.HeaderText = "Strecke"
        Me.colStrecke.MinimumWidth = 70
        Me.colStrecke.Name = "colStrecke"
        Me.colStrecke.SelectionStyle = "StyleStreckeRadius"
        Me.colStrecke.Style = "StyleStreckeRadius"
        Me.colStrecke.Width = 70
        '
        'colRadius
        '
        Me.colRadius.AlternatingStyle = "StyleStreckeRadius"
        Me.colRadius.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.FitToCellsAndHeader
        Me.colRadius.CellEdit = Renvaren.Controls.SmartGrid.CellEditType.Textbox
        Me.colRadius.EditMode = Renvaren.Controls.SmartGrid.EditMode.Always
        Me.colRadius.HeaderStyle = "StyleTitel"
        Me.colRadius.HeaderText = "Radius"
        Me.colRadius.MinimumWidth = 70
        Me.colRadius.Name = "colRadius"
        Me.colRadius.SelectionStyle = "StyleStreckeRadius"
        Me.colRadius.Style = "StyleStreckeRadius"
        Me.colRadius.Width = 70
        '
        'VScrollBar1
        '
        Me.VScrollBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.VScrollBar1.DownButton = Me.ScrollBarButton1
        Me.VScrollBar1.ExtensionWidth = 12
        Me.VScrollBar1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.VScrollBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.VScrollBar1.LargeChange = 1
        Me.VScrollBar1.Location = New System.Drawing.Point(308, 0)
        Me.VScrollBar1.Maximum = 0
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(12, 171)
        Me.VScrollBar1.TabIndex = 76
        Me.VScrollBar1.TabStop = False
        Me.VScrollBar1.Thumb = Me.ScrollBarThumb1
        Me.VScrollBar1.UpButton = Me.ScrollBarButton1
        '
        'HScrollBar1
        '
        Me.HScrollBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HScrollBar1.ExtensionHeight = 12
        Me.HScrollBar1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HScrollBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HScrollBar1.LargeChange = 299
        Me.HScrollBar1.Location = New System.Drawing.Point(0, 159)
        Me.HScrollBar1.Maximum = 298
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(320, 12)
        Me.HScrollBar1.SmallChange = 16
        Me.HScrollBar1.TabIndex = 76
        Me.HScrollBar1.TabStop = False
        '
        'StylePNR
        '
        Me.StylePNR.AutoTransparent = True
        Me.StylePNR.DisabledColor = System.Drawing.Color.Silver
        Me.StylePNR.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.StylePNR.Name = "StylePNR"
        Me.StylePNR.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        '
        'StyleStreckeRadius
        '
        Me.StyleStreckeRadius.AutoTransparent = True
        Me.StyleStreckeRadius.DisabledColor = System.Drawing.Color.Silver
        Me.StyleStreckeRadius.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.StyleStreckeRadius.Name = "StyleStreckeRadius"
        Me.StyleStreckeRadius.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleRight
        '
        'StyleTitel
        '
        Me.StyleTitel.AutoTransparent = True
        Me.StyleTitel.DisabledColor = System.Drawing.Color.Silver
        Me.StyleTitel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StyleTitel.Name = "StyleTitel"
        Me.StyleTitel.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        '
        'StylePNR_Neupunkt
        '
        Me.StylePNR_Neupunkt.AutoTransparent = True
        Me.StylePNR_Neupunkt.DisabledColor = System.Drawing.Color.Silver
        Me.StylePNR_Neupunkt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.StylePNR_Neupunkt.ForeColor = System.Drawing.Color.Red
        Me.StylePNR_Neupunkt.Name = "StylePNR_Neupunkt"
        Me.StylePNR_Neupunkt.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BackColor = System.Drawing.SystemColors.Window
        Me.DetailView1.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.ToRight)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern1)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern2)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.SeparatorWidth = 0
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
        Me.HeaderTitel.Label = "Flächenberechnung"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.LabelTop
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
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Silver
        Me.Panel1.Controls.Add(Me.cmdMenüEnde)
        Me.Panel1.Controls.Add(Me.cmdMenüNeueFläche)
        Me.Panel1.Controls.Add(Me.cmdMenüKorrektur)
        Me.Panel1.Controls.Add(Me.cmdMenüGrafik)
        Me.Panel1.Controls.Add(Me.cmdMenüBerechnen)
        Me.Panel1.Controls.Add(Me.txtFläche_Reduktion)
        Me.Panel1.Controls.Add(Me.txtFläche)
        Me.Panel1.Controls.Add(Me.DetailView2)
        Me.Panel1.Location = New System.Drawing.Point(0, 187)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(320, 53)
        '
        'cmdMenüEnde
        '
        Me.cmdMenüEnde.BackColor = System.Drawing.Color.Silver
        Me.cmdMenüEnde.BorderColor = System.Drawing.Color.Black
        Me.cmdMenüEnde.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdMenüEnde.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMenüEnde.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdMenüEnde.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdMenüEnde.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToTop)
        Me.cmdMenüEnde.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdMenüEnde.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdMenüEnde.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.BottomCenter
        Me.cmdMenüEnde.ImageDefault = CType(resources.GetObject("cmdMenüEnde.ImageDefault"), System.Drawing.Image)
        Me.cmdMenüEnde.ImageVgaDefault = CType(resources.GetObject("cmdMenüEnde.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMenüEnde.Location = New System.Drawing.Point(227, 27)
        Me.cmdMenüEnde.MaxStretchImageSize = New System.Drawing.Size(20, 20)
        Me.cmdMenüEnde.Name = "cmdMenüEnde"
        Me.cmdMenüEnde.Rechtsklick_möglich = False
        Me.cmdMenüEnde.Size = New System.Drawing.Size(90, 23)
        Me.cmdMenüEnde.TabIndex = 67
        Me.cmdMenüEnde.Text = "Ende"
        Me.cmdMenüEnde.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdMenüNeueFläche
        '
        Me.cmdMenüNeueFläche.BackColor = System.Drawing.Color.Silver
        Me.cmdMenüNeueFläche.BorderColor = System.Drawing.Color.Black
        Me.cmdMenüNeueFläche.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdMenüNeueFläche.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMenüNeueFläche.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdMenüNeueFläche.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdMenüNeueFläche.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToTop)
        Me.cmdMenüNeueFläche.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdMenüNeueFläche.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdMenüNeueFläche.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.BottomCenter
        Me.cmdMenüNeueFläche.ImageDefault = CType(resources.GetObject("cmdMenüNeueFläche.ImageDefault"), System.Drawing.Image)
        Me.cmdMenüNeueFläche.ImageVgaDefault = CType(resources.GetObject("cmdMenüNeueFläche.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMenüNeueFläche.Location = New System.Drawing.Point(115, 27)
        Me.cmdMenüNeueFläche.MaxStretchImageSize = New System.Drawing.Size(16, 16)
        Me.cmdMenüNeueFläche.Name = "cmdMenüNeueFläche"
        Me.cmdMenüNeueFläche.Rechtsklick_möglich = False
        Me.cmdMenüNeueFläche.Size = New System.Drawing.Size(90, 23)
        Me.cmdMenüNeueFläche.TabIndex = 66
        Me.cmdMenüNeueFläche.Text = "neue Fläche"
        Me.cmdMenüNeueFläche.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdMenüNeueFläche.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdMenüKorrektur
        '
        Me.cmdMenüKorrektur.BackColor = System.Drawing.Color.Silver
        Me.cmdMenüKorrektur.BorderColor = System.Drawing.Color.Black
        Me.cmdMenüKorrektur.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdMenüKorrektur.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMenüKorrektur.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdMenüKorrektur.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdMenüKorrektur.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToTop)
        Me.cmdMenüKorrektur.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdMenüKorrektur.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Bearbeiten
        Me.cmdMenüKorrektur.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.BottomCenter
        Me.cmdMenüKorrektur.ImageDefault = CType(resources.GetObject("cmdMenüKorrektur.ImageDefault"), System.Drawing.Image)
        Me.cmdMenüKorrektur.ImageVgaDefault = CType(resources.GetObject("cmdMenüKorrektur.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMenüKorrektur.Location = New System.Drawing.Point(3, 27)
        Me.cmdMenüKorrektur.MaxStretchImageSize = New System.Drawing.Size(16, 16)
        Me.cmdMenüKorrektur.Name = "cmdMenüKorrektur"
        Me.cmdMenüKorrektur.Rechtsklick_möglich = False
        Me.cmdMenüKorrektur.Size = New System.Drawing.Size(90, 23)
        Me.cmdMenüKorrektur.TabIndex = 65
        Me.cmdMenüKorrektur.Text = "Korrektur"
        Me.cmdMenüKorrektur.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdMenüGrafik
        '
        Me.cmdMenüGrafik.BackColor = System.Drawing.Color.Silver
        Me.cmdMenüGrafik.BorderColor = System.Drawing.Color.Black
        Me.cmdMenüGrafik.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdMenüGrafik.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMenüGrafik.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdMenüGrafik.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdMenüGrafik.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToTop)
        Me.cmdMenüGrafik.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdMenüGrafik.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMenüGrafik.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.BottomCenter
        Me.cmdMenüGrafik.ImageDefault = CType(resources.GetObject("cmdMenüGrafik.ImageDefault"), System.Drawing.Image)
        Me.cmdMenüGrafik.ImageVgaDefault = CType(resources.GetObject("cmdMenüGrafik.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMenüGrafik.Location = New System.Drawing.Point(20, 9)
        Me.cmdMenüGrafik.Name = "cmdMenüGrafik"
        Me.cmdMenüGrafik.Rechtsklick_möglich = False
        Me.cmdMenüGrafik.Size = New System.Drawing.Size(123, 32)
        Me.cmdMenüGrafik.TabIndex = 59
        Me.cmdMenüGrafik.Text = "Grafik"
        Me.cmdMenüGrafik.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdMenüBerechnen
        '
        Me.cmdMenüBerechnen.BackColor = System.Drawing.Color.Silver
        Me.cmdMenüBerechnen.BorderColor = System.Drawing.Color.Black
        Me.cmdMenüBerechnen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdMenüBerechnen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMenüBerechnen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdMenüBerechnen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdMenüBerechnen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToTop)
        Me.cmdMenüBerechnen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdMenüBerechnen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMenüBerechnen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.BottomCenter
        Me.cmdMenüBerechnen.ImageDefault = CType(resources.GetObject("cmdMenüBerechnen.ImageDefault"), System.Drawing.Image)
        Me.cmdMenüBerechnen.ImageVgaDefault = CType(resources.GetObject("cmdMenüBerechnen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMenüBerechnen.Location = New System.Drawing.Point(177, 9)
        Me.cmdMenüBerechnen.Name = "cmdMenüBerechnen"
        Me.cmdMenüBerechnen.Rechtsklick_möglich = False
        Me.cmdMenüBerechnen.Size = New System.Drawing.Size(123, 32)
        Me.cmdMenüBerechnen.TabIndex = 62
        Me.cmdMenüBerechnen.Text = "Fläche berechnen"
        Me.cmdMenüBerechnen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdMenüBerechnen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'txtFläche_Reduktion
        '
        Me.txtFläche_Reduktion.Beschreibung_OnScreen_Tastatur = ""
        Me.txtFläche_Reduktion.DecimalPlaces = 0
        Me.txtFläche_Reduktion.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtFläche_Reduktion.ist_numerisch = False
        Me.txtFläche_Reduktion.Location = New System.Drawing.Point(235, 3)
        Me.txtFläche_Reduktion.Name = "txtFläche_Reduktion"
        Me.txtFläche_Reduktion.ReadOnly = True
        Me.txtFläche_Reduktion.Size = New System.Drawing.Size(80, 21)
        Me.txtFläche_Reduktion.TabIndex = 3
        Me.txtFläche_Reduktion.TabStop = False
        Me.txtFläche_Reduktion.Visible = False
        '
        'txtFläche
        '
        Me.txtFläche.Beschreibung_OnScreen_Tastatur = ""
        Me.txtFläche.DecimalPlaces = 0
        Me.txtFläche.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtFläche.ist_numerisch = False
        Me.txtFläche.Location = New System.Drawing.Point(60, 3)
        Me.txtFläche.Name = "txtFläche"
        Me.txtFläche.ReadOnly = True
        Me.txtFläche.Size = New System.Drawing.Size(80, 21)
        Me.txtFläche.TabIndex = 2
        Me.txtFläche.TabStop = False
        Me.txtFläche.Visible = False
        '
        'DetailView2
        '
        Me.DetailView2.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView2.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView2.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.ToRight)
        Me.DetailView2.GradientColor_erzwingen = True
        Me.DetailView2.Items.Add(Me.Item2)
        Me.DetailView2.Items.Add(Me.lbFläche)
        Me.DetailView2.Items.Add(Me.Item3)
        Me.DetailView2.Items.Add(Me.lbReduktion)
        Me.DetailView2.Location = New System.Drawing.Point(0, 0)
        Me.DetailView2.Name = "DetailView2"
        Me.DetailView2.ScrollbarWidth = 0
        Me.DetailView2.Size = New System.Drawing.Size(320, 53)
        Me.DetailView2.TabIndex = 70
        Me.DetailView2.TabStop = False
        Me.DetailView2.UseGradient = True
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 4
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'lbFläche
        '
        Me.lbFläche.Enabled = False
        Me.lbFläche.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.lbFläche.ItemWidth = 100
        Me.lbFläche.LabelHeight = 0
        Me.lbFläche.Name = "lbFläche"
        Me.lbFläche.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.LabelTop
        Me.lbFläche.Text = "Fläche:"
        Me.lbFläche.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lbFläche.Visible = False
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.ItemWidth = 60
        Me.Item3.Name = "Item3"
        Me.Item3.NewLine = False
        '
        'lbReduktion
        '
        Me.lbReduktion.Enabled = False
        Me.lbReduktion.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.lbReduktion.LabelHeight = 0
        Me.lbReduktion.Name = "lbReduktion"
        Me.lbReduktion.NewLine = False
        Me.lbReduktion.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.LabelTop
        Me.lbReduktion.Text = "UTM Red.:"
        Me.lbReduktion.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lbReduktion.Visible = False
        '
        'ScrollBarThumb1
        '
        Me.ScrollBarThumb1.Color = System.Drawing.Color.Silver
        '
        'ScrollBarButton1
        '
        Me.ScrollBarButton1.Color = System.Drawing.Color.Silver
        '
        'frmFlächenberechnung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.SmartGrid1)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFlächenberechnung"
        Me.Text = "Flächenberechnung"
        Me.SmartGrid1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.cmdMenüEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMenüNeueFläche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMenüKorrektur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMenüGrafik, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMenüBerechnen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents SmartGrid1 As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtFläche_Reduktion As MideVo_Controls.Textbox_MideVo
    Friend WithEvents txtFläche As MideVo_Controls.Textbox_MideVo
    Friend WithEvents cmdMenüGrafik As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdMenüBerechnen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdMenüNeueFläche As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdMenüKorrektur As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdMenüEnde As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents colPNR As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents colStrecke As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents colRadius As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents StylePNR As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents StyleStreckeRadius As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents StyleTitel As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents NumericUpDown1 As Renvaren.Controls.NumericUpDown.NumericUpDown
    Friend WithEvents ItemPicture_Speichern1 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern2 As ItemPicture_MideVo
    Friend WithEvents DetailView2 As DetailView_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbFläche As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbReduktion As Renvaren.Controls.DetailView.Item
    Friend WithEvents StylePNR_Neupunkt As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents VScrollBar1 As Renvaren.Controls.ScrollBar.VScrollBar
    Friend WithEvents HScrollBar1 As Renvaren.Controls.ScrollBar.HScrollBar
    Friend WithEvents ScrollBarThumb1 As Renvaren.Controls.ScrollBar.ScrollBarThumb
    Friend WithEvents ScrollBarButton1 As Renvaren.Controls.ScrollBar.ScrollBarButton
End Class
