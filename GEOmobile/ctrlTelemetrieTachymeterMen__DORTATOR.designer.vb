Partial Class ctrlTelemetrieTachymeterMenü_DORTATOR
    Inherits System.Windows.Forms.UserControl

    ' Hinweis: Die folgende Procedure ist für den Windows Form-Designer erforderlich.
    ' Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    ' Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlTelemetrieTachymeterMenü_DORTATOR))
        Dim MarginPadding2 As Renvaren.Controls.ProgressBar.MarginPadding = New Renvaren.Controls.ProgressBar.MarginPadding(0, 0, 0, 0)
        Me.lbTitel = New System.Windows.Forms.Label()
        Me.cmdSchließen = New MideVo_Controls.ImageButton_MideVo()
        Me.lbStatus = New System.Windows.Forms.Label()
        Me.cmdJoystick_Oben = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdJoystick_Links = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdJoystick_Rechts = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdJoystick_Unten = New MideVo_Controls.ImageButton_MideVo()
        Me.pbBatterie = New Renvaren.Controls.ProgressBar.ProgressBar()
        Me.lbTrenner1 = New System.Windows.Forms.Label()
        Me.lbTrenner2 = New System.Windows.Forms.Label()
        Me.cmdMessung_I = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdMessung_R = New MideVo_Controls.ImageButton_MideVo()
        Me.CtrlLibelle1 = New GEO_mobile.ctrlLibelle_mit_Werten()
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.cmbPrisma = New ItemCombobox_MideVo()
        Me.ItemPrismaID = New Renvaren.Controls.DetailView.Item()
        Me.ItemPrismaADD = New Renvaren.Controls.DetailView.Item()
        Me.Item11 = New Renvaren.Controls.DetailView.Item()
        Me.txtTemperatur = New ItemNumeric_MideVo()
        Me.Item13 = New Renvaren.Controls.DetailView.Item()
        Me.ItemPPM = New Renvaren.Controls.DetailView.Item()
        Me.txtLuftdruck = New ItemNumeric_MideVo()
        Me.Item14 = New Renvaren.Controls.DetailView.Item()
        Me.ItemPPM2 = New Renvaren.Controls.DetailView.Item()
        Me.ItemRichtungTrenner = New Renvaren.Controls.DetailView.Item()
        Me.ItemRichtungH = New Renvaren.Controls.DetailView.Item()
        Me.ItemRichtungV = New Renvaren.Controls.DetailView.Item()
        Me.ItemPageBreak_MideVo1 = New ItemPageBreak_MideVo()
        Me.Item12 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAutoLock1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAutoLock2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdAutoLock = New ItemLink_MideVo()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderATR1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderATR2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdATR = New ItemLink_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderTracklight1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderTracklight2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdTracklight = New ItemLink_MideVo()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLaserpointer1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLaserpointer2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdLaserpointer = New ItemLink_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLockstatus1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLockstatus2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdLockStatus = New ItemLink_MideVo()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderPowersearch = New Renvaren.Controls.DetailView.Item()
        Me.cmdPrismensuche = New ItemLink_MideVo()
        Me.cmbMessmodus = New ItemCombobox_MideVo()
        Me.Item20 = New Renvaren.Controls.DetailView.Item()
        Me.cmbCheckIDModus = New ItemCombobox_MideVo()
        Me.Item18 = New Renvaren.Controls.DetailView.Item()
        Me.ItemMessungTesten = New Renvaren.Controls.DetailView.Item()
        Me.ItemPageBreak_MideVo3 = New ItemPageBreak_MideVo()
        Me.Item19 = New Renvaren.Controls.DetailView.Item()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.Item15 = New Renvaren.Controls.DetailView.Item()
        Me.Item16 = New Renvaren.Controls.DetailView.Item()
        Me.txtSuchsektor_H = New ItemNumeric_MideVo()
        Me.Item17 = New Renvaren.Controls.DetailView.Item()
        Me.txtSuchsektor_V = New ItemNumeric_MideVo()
        Me.Item9 = New Renvaren.Controls.DetailView.Item()
        Me.cmdJoystick_Stop = New ItemLink_MideVo()
        Me.cmdJoystick_Prisma = New ItemLink_MideVo()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.ItemRichtung = New Renvaren.Controls.DetailView.Item()
        Me.Item10 = New Renvaren.Controls.DetailView.Item()
        Me.ItemZenit = New Renvaren.Controls.DetailView.Item()
        Me.ItemPageBreak_MideVo2 = New ItemPageBreak_MideVo()
        Me.HScrollBar_Joystick_Geschwindigkeit = New Renvaren.Controls.ScrollBar.HScrollBar()
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdJoystick_Oben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdJoystick_Links, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdJoystick_Rechts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdJoystick_Unten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMessung_I, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMessung_R, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbTitel
        '
        Me.lbTitel.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lbTitel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbTitel.ForeColor = System.Drawing.Color.Black
        Me.lbTitel.Location = New System.Drawing.Point(0, 0)
        Me.lbTitel.Name = "lbTitel"
        Me.lbTitel.Size = New System.Drawing.Size(280, 18)
        Me.lbTitel.Text = "DORTATOR"
        Me.lbTitel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdSchließen
        '
        Me.cmdSchließen.BackColor = System.Drawing.Color.Silver
        Me.cmdSchließen.BorderColor = System.Drawing.Color.Black
        Me.cmdSchließen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdSchließen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSchließen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSchließen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdSchließen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdSchließen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdSchließen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdSchließen.ImageDefault = CType(resources.GetObject("cmdSchließen.ImageDefault"), System.Drawing.Image)
        Me.cmdSchließen.ImageVgaDefault = CType(resources.GetObject("cmdSchließen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdSchließen.Location = New System.Drawing.Point(255, 0)
        Me.cmdSchließen.MaxStretchImageSize = New System.Drawing.Size(18, 18)
        Me.cmdSchließen.Name = "cmdSchließen"
        Me.cmdSchließen.Rechtsklick_möglich = False
        Me.cmdSchließen.Size = New System.Drawing.Size(25, 18)
        Me.cmdSchließen.TabIndex = 10
        Me.cmdSchließen.TabStop = False
        Me.cmdSchließen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'lbStatus
        '
        Me.lbStatus.BackColor = System.Drawing.Color.DarkGray
        Me.lbStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbStatus.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbStatus.ForeColor = System.Drawing.Color.Black
        Me.lbStatus.Location = New System.Drawing.Point(0, 206)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(280, 14)
        Me.lbStatus.Text = "Bereit"
        '
        'cmdJoystick_Oben
        '
        Me.cmdJoystick_Oben.BackColor = System.Drawing.Color.Silver
        Me.cmdJoystick_Oben.BorderColor = System.Drawing.Color.Black
        Me.cmdJoystick_Oben.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdJoystick_Oben.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdJoystick_Oben.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdJoystick_Oben.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdJoystick_Oben.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdJoystick_Oben.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdJoystick_Oben.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdJoystick_Oben.ImageDefault = CType(resources.GetObject("cmdJoystick_Oben.ImageDefault"), System.Drawing.Image)
        Me.cmdJoystick_Oben.ImageVgaDefault = CType(resources.GetObject("cmdJoystick_Oben.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdJoystick_Oben.Location = New System.Drawing.Point(52, 90)
        Me.cmdJoystick_Oben.MaxStretchImageSize = New System.Drawing.Size(16, 16)
        Me.cmdJoystick_Oben.Name = "cmdJoystick_Oben"
        Me.cmdJoystick_Oben.Rechtsklick_möglich = False
        Me.cmdJoystick_Oben.Size = New System.Drawing.Size(24, 24)
        Me.cmdJoystick_Oben.StretchImage = True
        Me.cmdJoystick_Oben.TabIndex = 12
        Me.cmdJoystick_Oben.TabStop = False
        Me.cmdJoystick_Oben.Visible = False
        Me.cmdJoystick_Oben.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdJoystick_Links
        '
        Me.cmdJoystick_Links.BackColor = System.Drawing.Color.Silver
        Me.cmdJoystick_Links.BorderColor = System.Drawing.Color.Black
        Me.cmdJoystick_Links.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdJoystick_Links.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdJoystick_Links.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdJoystick_Links.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdJoystick_Links.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdJoystick_Links.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdJoystick_Links.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdJoystick_Links.ImageDefault = CType(resources.GetObject("cmdJoystick_Links.ImageDefault"), System.Drawing.Image)
        Me.cmdJoystick_Links.ImageVgaDefault = CType(resources.GetObject("cmdJoystick_Links.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdJoystick_Links.Location = New System.Drawing.Point(3, 120)
        Me.cmdJoystick_Links.MaxStretchImageSize = New System.Drawing.Size(16, 16)
        Me.cmdJoystick_Links.Name = "cmdJoystick_Links"
        Me.cmdJoystick_Links.Rechtsklick_möglich = False
        Me.cmdJoystick_Links.Size = New System.Drawing.Size(24, 24)
        Me.cmdJoystick_Links.StretchImage = True
        Me.cmdJoystick_Links.TabIndex = 13
        Me.cmdJoystick_Links.TabStop = False
        Me.cmdJoystick_Links.Visible = False
        Me.cmdJoystick_Links.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdJoystick_Rechts
        '
        Me.cmdJoystick_Rechts.BackColor = System.Drawing.Color.Silver
        Me.cmdJoystick_Rechts.BorderColor = System.Drawing.Color.Black
        Me.cmdJoystick_Rechts.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdJoystick_Rechts.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdJoystick_Rechts.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdJoystick_Rechts.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdJoystick_Rechts.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdJoystick_Rechts.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdJoystick_Rechts.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdJoystick_Rechts.ImageDefault = CType(resources.GetObject("cmdJoystick_Rechts.ImageDefault"), System.Drawing.Image)
        Me.cmdJoystick_Rechts.ImageVgaDefault = CType(resources.GetObject("cmdJoystick_Rechts.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdJoystick_Rechts.Location = New System.Drawing.Point(98, 120)
        Me.cmdJoystick_Rechts.MaxStretchImageSize = New System.Drawing.Size(16, 16)
        Me.cmdJoystick_Rechts.Name = "cmdJoystick_Rechts"
        Me.cmdJoystick_Rechts.Rechtsklick_möglich = False
        Me.cmdJoystick_Rechts.Size = New System.Drawing.Size(24, 24)
        Me.cmdJoystick_Rechts.StretchImage = True
        Me.cmdJoystick_Rechts.TabIndex = 14
        Me.cmdJoystick_Rechts.TabStop = False
        Me.cmdJoystick_Rechts.Visible = False
        Me.cmdJoystick_Rechts.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdJoystick_Unten
        '
        Me.cmdJoystick_Unten.BackColor = System.Drawing.Color.Silver
        Me.cmdJoystick_Unten.BorderColor = System.Drawing.Color.Black
        Me.cmdJoystick_Unten.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdJoystick_Unten.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdJoystick_Unten.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdJoystick_Unten.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdJoystick_Unten.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdJoystick_Unten.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdJoystick_Unten.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdJoystick_Unten.ImageDefault = CType(resources.GetObject("cmdJoystick_Unten.ImageDefault"), System.Drawing.Image)
        Me.cmdJoystick_Unten.ImageVgaDefault = CType(resources.GetObject("cmdJoystick_Unten.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdJoystick_Unten.Location = New System.Drawing.Point(52, 150)
        Me.cmdJoystick_Unten.MaxStretchImageSize = New System.Drawing.Size(16, 16)
        Me.cmdJoystick_Unten.Name = "cmdJoystick_Unten"
        Me.cmdJoystick_Unten.Rechtsklick_möglich = False
        Me.cmdJoystick_Unten.Size = New System.Drawing.Size(24, 24)
        Me.cmdJoystick_Unten.StretchImage = True
        Me.cmdJoystick_Unten.TabIndex = 15
        Me.cmdJoystick_Unten.TabStop = False
        Me.cmdJoystick_Unten.Visible = False
        Me.cmdJoystick_Unten.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'pbBatterie
        '
        Me.pbBatterie.BackgroundColor = System.Drawing.Color.White
        Me.pbBatterie.BarBlockWidth = 8
        Me.pbBatterie.BarColor = System.Drawing.Color.Green
        Me.pbBatterie.BarGradientColor = New Renvaren.Controls.ProgressBar.GradientColor(System.Drawing.Color.GreenYellow, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DarkGreen, 50, 50, Renvaren.Controls.ProgressBar.FillDirection.Vertical)
        Me.pbBatterie.BarMargins = MarginPadding2
        Me.pbBatterie.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.pbBatterie.ForeColor = System.Drawing.Color.Black
        Me.pbBatterie.Location = New System.Drawing.Point(237, 206)
        Me.pbBatterie.Name = "pbBatterie"
        Me.pbBatterie.ShowText = True
        Me.pbBatterie.Size = New System.Drawing.Size(43, 14)
        Me.pbBatterie.TabIndex = 22
        Me.pbBatterie.Text = "0%"
        Me.pbBatterie.Visible = False
        '
        'lbTrenner1
        '
        Me.lbTrenner1.BackColor = System.Drawing.Color.Black
        Me.lbTrenner1.Location = New System.Drawing.Point(143, 55)
        Me.lbTrenner1.Name = "lbTrenner1"
        Me.lbTrenner1.Size = New System.Drawing.Size(1, 40)
        '
        'lbTrenner2
        '
        Me.lbTrenner2.BackColor = System.Drawing.Color.Black
        Me.lbTrenner2.Location = New System.Drawing.Point(0, 95)
        Me.lbTrenner2.Name = "lbTrenner2"
        Me.lbTrenner2.Size = New System.Drawing.Size(280, 1)
        '
        'cmdMessung_I
        '
        Me.cmdMessung_I.BackColor = System.Drawing.Color.Silver
        Me.cmdMessung_I.BorderColor = System.Drawing.Color.Black
        Me.cmdMessung_I.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdMessung_I.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMessung_I.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMessung_I.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdMessung_I.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdMessung_I.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdMessung_I.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMessung_I.ImageDefault = CType(resources.GetObject("cmdMessung_I.ImageDefault"), System.Drawing.Image)
        Me.cmdMessung_I.ImageVgaDefault = CType(resources.GetObject("cmdMessung_I.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMessung_I.Location = New System.Drawing.Point(201, 145)
        Me.cmdMessung_I.Name = "cmdMessung_I"
        Me.cmdMessung_I.Rechtsklick_möglich = False
        Me.cmdMessung_I.Size = New System.Drawing.Size(36, 36)
        Me.cmdMessung_I.TabIndex = 81
        Me.cmdMessung_I.TabStop = False
        Me.cmdMessung_I.Visible = False
        Me.cmdMessung_I.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdMessung_R
        '
        Me.cmdMessung_R.BackColor = System.Drawing.Color.Silver
        Me.cmdMessung_R.BorderColor = System.Drawing.Color.Black
        Me.cmdMessung_R.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdMessung_R.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMessung_R.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMessung_R.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdMessung_R.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdMessung_R.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdMessung_R.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMessung_R.ImageDefault = CType(resources.GetObject("cmdMessung_R.ImageDefault"), System.Drawing.Image)
        Me.cmdMessung_R.ImageVgaDefault = CType(resources.GetObject("cmdMessung_R.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMessung_R.Location = New System.Drawing.Point(143, 145)
        Me.cmdMessung_R.Name = "cmdMessung_R"
        Me.cmdMessung_R.Rechtsklick_möglich = False
        Me.cmdMessung_R.Size = New System.Drawing.Size(36, 36)
        Me.cmdMessung_R.TabIndex = 80
        Me.cmdMessung_R.TabStop = False
        Me.cmdMessung_R.Visible = False
        Me.cmdMessung_R.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'CtrlLibelle1
        '
        Me.CtrlLibelle1.Location = New System.Drawing.Point(3, 98)
        Me.CtrlLibelle1.Name = "CtrlLibelle1"
        Me.CtrlLibelle1.Size = New System.Drawing.Size(138, 19)
        Me.CtrlLibelle1.TabIndex = 18
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Gray
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.White, Renvaren.Controls.DetailView.FillDirection.Horizontal)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.cmbPrisma)
        Me.DetailView1.Items.Add(Me.ItemPrismaID)
        Me.DetailView1.Items.Add(Me.ItemPrismaADD)
        Me.DetailView1.Items.Add(Me.Item11)
        Me.DetailView1.Items.Add(Me.txtTemperatur)
        Me.DetailView1.Items.Add(Me.Item13)
        Me.DetailView1.Items.Add(Me.ItemPPM)
        Me.DetailView1.Items.Add(Me.txtLuftdruck)
        Me.DetailView1.Items.Add(Me.Item14)
        Me.DetailView1.Items.Add(Me.ItemPPM2)
        Me.DetailView1.Items.Add(Me.ItemRichtungTrenner)
        Me.DetailView1.Items.Add(Me.ItemRichtungH)
        Me.DetailView1.Items.Add(Me.ItemRichtungV)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo1)
        Me.DetailView1.Items.Add(Me.Item12)
        Me.DetailView1.Items.Add(Me.HeaderAutoLock1)
        Me.DetailView1.Items.Add(Me.HeaderAutoLock2)
        Me.DetailView1.Items.Add(Me.cmdAutoLock)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.HeaderATR1)
        Me.DetailView1.Items.Add(Me.HeaderATR2)
        Me.DetailView1.Items.Add(Me.cmdATR)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.HeaderTracklight1)
        Me.DetailView1.Items.Add(Me.HeaderTracklight2)
        Me.DetailView1.Items.Add(Me.cmdTracklight)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.HeaderLaserpointer1)
        Me.DetailView1.Items.Add(Me.HeaderLaserpointer2)
        Me.DetailView1.Items.Add(Me.cmdLaserpointer)
        Me.DetailView1.Items.Add(Me.Item7)
        Me.DetailView1.Items.Add(Me.HeaderLockstatus1)
        Me.DetailView1.Items.Add(Me.HeaderLockstatus2)
        Me.DetailView1.Items.Add(Me.cmdLockStatus)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.HeaderPowersearch)
        Me.DetailView1.Items.Add(Me.cmdPrismensuche)
        Me.DetailView1.Items.Add(Me.cmbMessmodus)
        Me.DetailView1.Items.Add(Me.Item20)
        Me.DetailView1.Items.Add(Me.cmbCheckIDModus)
        Me.DetailView1.Items.Add(Me.Item18)
        Me.DetailView1.Items.Add(Me.ItemMessungTesten)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo3)
        Me.DetailView1.Items.Add(Me.Item19)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.Item15)
        Me.DetailView1.Items.Add(Me.Item16)
        Me.DetailView1.Items.Add(Me.txtSuchsektor_H)
        Me.DetailView1.Items.Add(Me.Item17)
        Me.DetailView1.Items.Add(Me.txtSuchsektor_V)
        Me.DetailView1.Items.Add(Me.Item9)
        Me.DetailView1.Items.Add(Me.cmdJoystick_Stop)
        Me.DetailView1.Items.Add(Me.cmdJoystick_Prisma)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.ItemRichtung)
        Me.DetailView1.Items.Add(Me.Item10)
        Me.DetailView1.Items.Add(Me.ItemZenit)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo2)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagerHeight = 23
        Me.DetailView1.PagesNoPrefix = False
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.Buttons
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.SeparatorWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(280, 206)
        Me.DetailView1.TabIndex = 2
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 20
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item1.Name = "Item1"
        '
        'cmbPrisma
        '
        Me.cmbPrisma.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbPrisma.Height = 18
        Me.cmbPrisma.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmbPrisma.ItemWidth = 210
        Me.cmbPrisma.Label = "&Prisma:"
        Me.cmbPrisma.LabelDrawShortcuts = True
        Me.cmbPrisma.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmbPrisma.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbPrisma.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbPrisma.LabelWidth = 50
        Me.cmbPrisma.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbPrisma.Name = "cmbPrisma"
        Me.cmbPrisma.SelectedIndex = 0
        Me.cmbPrisma.StringData = New String() {"Standard"}
        Me.cmbPrisma.Text = "Standard"
        '
        'ItemPrismaID
        '
        Me.ItemPrismaID.Height = 18
        Me.ItemPrismaID.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.ItemPrismaID.LabelHeight = 0
        Me.ItemPrismaID.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.ItemPrismaID.Name = "ItemPrismaID"
        Me.ItemPrismaID.NewLine = False
        Me.ItemPrismaID.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.ItemPrismaID.Text = "ID: 123"
        '
        'ItemPrismaADD
        '
        Me.ItemPrismaADD.Height = 12
        Me.ItemPrismaADD.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.ItemPrismaADD.LabelWidth = 50
        Me.ItemPrismaADD.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.ItemPrismaADD.Name = "ItemPrismaADD"
        Me.ItemPrismaADD.Text = "Additionskonstante: 0.000m"
        '
        'Item11
        '
        Me.Item11.Enabled = False
        Me.Item11.Height = 6
        Me.Item11.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item11.Name = "Item11"
        '
        'txtTemperatur
        '
        Me.txtTemperatur.AutoCorrectValue = True
        Me.txtTemperatur.Beschreibung_OnScreen_Tastatur = ""
        Me.txtTemperatur.DecimalPlaces = 1
        Me.txtTemperatur.DisplayFormat = "{0,0}"
        Me.txtTemperatur.Height = 18
        Me.txtTemperatur.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTemperatur.ItemWidth = 108
        Me.txtTemperatur.Label = "&Temp.:"
        Me.txtTemperatur.LabelDrawShortcuts = True
        Me.txtTemperatur.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtTemperatur.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtTemperatur.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtTemperatur.LabelWidth = 50
        Me.txtTemperatur.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtTemperatur.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.txtTemperatur.Minimum = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.txtTemperatur.Name = "txtTemperatur"
        Me.txtTemperatur.NoneText = ""
        Me.txtTemperatur.NumericValue = New Decimal(New Integer() {20, 0, 0, 0})
        Me.txtTemperatur.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.NoSpinner
        '
        'Item13
        '
        Me.Item13.Height = 18
        Me.Item13.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item13.ItemWidth = 25
        Me.Item13.Label = "°C"
        Me.Item13.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Item13.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Item13.LabelWidth = 20
        Me.Item13.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.Item13.Name = "Item13"
        Me.Item13.NewLine = False
        '
        'ItemPPM
        '
        Me.ItemPPM.Height = 18
        Me.ItemPPM.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.ItemPPM.LabelWidth = 10
        Me.ItemPPM.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.ItemPPM.Name = "ItemPPM"
        Me.ItemPPM.NewLine = False
        Me.ItemPPM.Text = "PPM (gerechnet): "
        Me.ItemPPM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemPPM.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        '
        'txtLuftdruck
        '
        Me.txtLuftdruck.Beschreibung_OnScreen_Tastatur = ""
        Me.txtLuftdruck.DecimalPlaces = 1
        Me.txtLuftdruck.DisplayFormat = "{0,0}"
        Me.txtLuftdruck.Height = 18
        Me.txtLuftdruck.ItemWidth = 108
        Me.txtLuftdruck.Label = "&Druck:"
        Me.txtLuftdruck.LabelDrawShortcuts = True
        Me.txtLuftdruck.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtLuftdruck.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtLuftdruck.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtLuftdruck.LabelWidth = 50
        Me.txtLuftdruck.Maximum = New Decimal(New Integer() {1100, 0, 0, 0})
        Me.txtLuftdruck.Minimum = New Decimal(New Integer() {900, 0, 0, 0})
        Me.txtLuftdruck.Name = "txtLuftdruck"
        Me.txtLuftdruck.NumericValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtLuftdruck.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.NoSpinner
        '
        'Item14
        '
        Me.Item14.Height = 18
        Me.Item14.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item14.ItemWidth = 25
        Me.Item14.Label = "hPa"
        Me.Item14.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Item14.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Item14.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.Item14.Name = "Item14"
        Me.Item14.NewLine = False
        '
        'ItemPPM2
        '
        Me.ItemPPM2.Height = 18
        Me.ItemPPM2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.ItemPPM2.LabelWidth = 10
        Me.ItemPPM2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.ItemPPM2.Name = "ItemPPM2"
        Me.ItemPPM2.NewLine = False
        Me.ItemPPM2.Text = "-"
        Me.ItemPPM2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ItemRichtungTrenner
        '
        Me.ItemRichtungTrenner.Enabled = False
        Me.ItemRichtungTrenner.Height = 36
        Me.ItemRichtungTrenner.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.ItemRichtungTrenner.Name = "ItemRichtungTrenner"
        '
        'ItemRichtungH
        '
        Me.ItemRichtungH.Height = 22
        Me.ItemRichtungH.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.ItemRichtungH.ItemWidth = 145
        Me.ItemRichtungH.Label = "H:"
        Me.ItemRichtungH.LabelFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ItemRichtungH.LabelWidth = 50
        Me.ItemRichtungH.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.ItemRichtungH.Name = "ItemRichtungH"
        Me.ItemRichtungH.Text = "-"
        Me.ItemRichtungH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemRichtungH.TextFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.ItemRichtungH.Visible = False
        '
        'ItemRichtungV
        '
        Me.ItemRichtungV.Height = 22
        Me.ItemRichtungV.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.ItemRichtungV.Label = "V:"
        Me.ItemRichtungV.LabelFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ItemRichtungV.LabelWidth = 30
        Me.ItemRichtungV.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.ItemRichtungV.Name = "ItemRichtungV"
        Me.ItemRichtungV.NewLine = False
        Me.ItemRichtungV.Text = "-"
        Me.ItemRichtungV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemRichtungV.TextFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.ItemRichtungV.Visible = False
        '
        'ItemPageBreak_MideVo1
        '
        Me.ItemPageBreak_MideVo1.Name = "ItemPageBreak_MideVo1"
        Me.ItemPageBreak_MideVo1.Text = "      Status  "
        Me.ItemPageBreak_MideVo1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item12
        '
        Me.Item12.Enabled = False
        Me.Item12.Height = 22
        Me.Item12.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item12.Name = "Item12"
        '
        'HeaderAutoLock1
        '
        Me.HeaderAutoLock1.Enabled = False
        Me.HeaderAutoLock1.Height = 20
        Me.HeaderAutoLock1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.HeaderAutoLock1.ItemWidth = 100
        Me.HeaderAutoLock1.Label = "auto. Einlog.:"
        Me.HeaderAutoLock1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAutoLock1.LabelWidth = 100
        Me.HeaderAutoLock1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderAutoLock1.Name = "HeaderAutoLock1"
        '
        'HeaderAutoLock2
        '
        Me.HeaderAutoLock2.Height = 20
        Me.HeaderAutoLock2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.HeaderAutoLock2.ItemWidth = 60
        Me.HeaderAutoLock2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAutoLock2.LabelWidth = 5
        Me.HeaderAutoLock2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderAutoLock2.Name = "HeaderAutoLock2"
        Me.HeaderAutoLock2.NewLine = False
        Me.HeaderAutoLock2.Text = "AUS"
        Me.HeaderAutoLock2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderAutoLock2.TextBackColor = System.Drawing.Color.Red
        Me.HeaderAutoLock2.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAutoLock2.TextForeColor = System.Drawing.Color.Yellow
        '
        'cmdAutoLock
        '
        Me.cmdAutoLock.ButtonLike = True
        Me.cmdAutoLock.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdAutoLock.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdAutoLock.Height = 20
        Me.cmdAutoLock.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.cmdAutoLock.ItemWidth = 120
        Me.cmdAutoLock.Label = "-"
        Me.cmdAutoLock.LabelDrawShortcuts = True
        Me.cmdAutoLock.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdAutoLock.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdAutoLock.LabelWidth = 0
        Me.cmdAutoLock.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdAutoLock.Name = "cmdAutoLock"
        Me.cmdAutoLock.NewLine = False
        Me.cmdAutoLock.Rechtsklick_möglich = False
        Me.cmdAutoLock.Text = "einschalte&n"
        Me.cmdAutoLock.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdAutoLock.TextDrawShortcuts = True
        Me.cmdAutoLock.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAutoLock.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdAutoLock.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 4
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item6.Name = "Item6"
        '
        'HeaderATR1
        '
        Me.HeaderATR1.Enabled = False
        Me.HeaderATR1.Height = 20
        Me.HeaderATR1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.HeaderATR1.ItemWidth = 100
        Me.HeaderATR1.Label = "ATR autom.:"
        Me.HeaderATR1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderATR1.LabelWidth = 100
        Me.HeaderATR1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderATR1.Name = "HeaderATR1"
        '
        'HeaderATR2
        '
        Me.HeaderATR2.Height = 20
        Me.HeaderATR2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.HeaderATR2.ItemWidth = 60
        Me.HeaderATR2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderATR2.LabelWidth = 5
        Me.HeaderATR2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderATR2.Name = "HeaderATR2"
        Me.HeaderATR2.NewLine = False
        Me.HeaderATR2.Text = "AUS"
        Me.HeaderATR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderATR2.TextBackColor = System.Drawing.Color.Red
        Me.HeaderATR2.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderATR2.TextForeColor = System.Drawing.Color.Yellow
        '
        'cmdATR
        '
        Me.cmdATR.ButtonLike = True
        Me.cmdATR.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdATR.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdATR.Height = 20
        Me.cmdATR.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.cmdATR.ItemWidth = 120
        Me.cmdATR.Label = "-"
        Me.cmdATR.LabelDrawShortcuts = True
        Me.cmdATR.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdATR.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdATR.LabelWidth = 0
        Me.cmdATR.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdATR.Name = "cmdATR"
        Me.cmdATR.NewLine = False
        Me.cmdATR.Rechtsklick_möglich = False
        Me.cmdATR.Text = "einsch&alten"
        Me.cmdATR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdATR.TextDrawShortcuts = True
        Me.cmdATR.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdATR.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdATR.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 4
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item2.Name = "Item2"
        '
        'HeaderTracklight1
        '
        Me.HeaderTracklight1.Enabled = False
        Me.HeaderTracklight1.Height = 20
        Me.HeaderTracklight1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.HeaderTracklight1.ItemWidth = 100
        Me.HeaderTracklight1.Label = "Tracklight:"
        Me.HeaderTracklight1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTracklight1.LabelWidth = 100
        Me.HeaderTracklight1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderTracklight1.Name = "HeaderTracklight1"
        '
        'HeaderTracklight2
        '
        Me.HeaderTracklight2.Height = 20
        Me.HeaderTracklight2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.HeaderTracklight2.ItemWidth = 60
        Me.HeaderTracklight2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTracklight2.LabelWidth = 5
        Me.HeaderTracklight2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderTracklight2.Name = "HeaderTracklight2"
        Me.HeaderTracklight2.NewLine = False
        Me.HeaderTracklight2.Text = "AUS"
        Me.HeaderTracklight2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTracklight2.TextBackColor = System.Drawing.Color.Red
        Me.HeaderTracklight2.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTracklight2.TextForeColor = System.Drawing.Color.Yellow
        '
        'cmdTracklight
        '
        Me.cmdTracklight.ButtonLike = True
        Me.cmdTracklight.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdTracklight.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdTracklight.Height = 20
        Me.cmdTracklight.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.cmdTracklight.ItemWidth = 120
        Me.cmdTracklight.Label = "-"
        Me.cmdTracklight.LabelDrawShortcuts = True
        Me.cmdTracklight.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdTracklight.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdTracklight.LabelWidth = 0
        Me.cmdTracklight.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdTracklight.Name = "cmdTracklight"
        Me.cmdTracklight.NewLine = False
        Me.cmdTracklight.Rechtsklick_möglich = False
        Me.cmdTracklight.Text = "ein&schalten"
        Me.cmdTracklight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdTracklight.TextDrawShortcuts = True
        Me.cmdTracklight.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdTracklight.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdTracklight.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 4
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item5.Name = "Item5"
        '
        'HeaderLaserpointer1
        '
        Me.HeaderLaserpointer1.Enabled = False
        Me.HeaderLaserpointer1.Height = 20
        Me.HeaderLaserpointer1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.HeaderLaserpointer1.ItemWidth = 100
        Me.HeaderLaserpointer1.Label = "Laserpointer:"
        Me.HeaderLaserpointer1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLaserpointer1.LabelWidth = 100
        Me.HeaderLaserpointer1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderLaserpointer1.Name = "HeaderLaserpointer1"
        '
        'HeaderLaserpointer2
        '
        Me.HeaderLaserpointer2.Height = 20
        Me.HeaderLaserpointer2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.HeaderLaserpointer2.ItemWidth = 60
        Me.HeaderLaserpointer2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLaserpointer2.LabelWidth = 5
        Me.HeaderLaserpointer2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderLaserpointer2.Name = "HeaderLaserpointer2"
        Me.HeaderLaserpointer2.NewLine = False
        Me.HeaderLaserpointer2.Text = "AUS"
        Me.HeaderLaserpointer2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderLaserpointer2.TextBackColor = System.Drawing.Color.Red
        Me.HeaderLaserpointer2.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLaserpointer2.TextForeColor = System.Drawing.Color.Yellow
        '
        'cmdLaserpointer
        '
        Me.cmdLaserpointer.ButtonLike = True
        Me.cmdLaserpointer.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdLaserpointer.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdLaserpointer.Height = 20
        Me.cmdLaserpointer.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.cmdLaserpointer.ItemWidth = 120
        Me.cmdLaserpointer.Label = "-"
        Me.cmdLaserpointer.LabelDrawShortcuts = True
        Me.cmdLaserpointer.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLaserpointer.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdLaserpointer.LabelWidth = 0
        Me.cmdLaserpointer.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdLaserpointer.Name = "cmdLaserpointer"
        Me.cmdLaserpointer.NewLine = False
        Me.cmdLaserpointer.Rechtsklick_möglich = False
        Me.cmdLaserpointer.Text = "einschalt&en"
        Me.cmdLaserpointer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdLaserpointer.TextDrawShortcuts = True
        Me.cmdLaserpointer.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdLaserpointer.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLaserpointer.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 4
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item7.Name = "Item7"
        '
        'HeaderLockstatus1
        '
        Me.HeaderLockstatus1.Enabled = False
        Me.HeaderLockstatus1.Height = 20
        Me.HeaderLockstatus1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.HeaderLockstatus1.ItemWidth = 100
        Me.HeaderLockstatus1.Label = "Lockstatus:"
        Me.HeaderLockstatus1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLockstatus1.LabelWidth = 100
        Me.HeaderLockstatus1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderLockstatus1.Name = "HeaderLockstatus1"
        '
        'HeaderLockstatus2
        '
        Me.HeaderLockstatus2.Height = 20
        Me.HeaderLockstatus2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.HeaderLockstatus2.ItemWidth = 60
        Me.HeaderLockstatus2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLockstatus2.LabelWidth = 5
        Me.HeaderLockstatus2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderLockstatus2.Name = "HeaderLockstatus2"
        Me.HeaderLockstatus2.NewLine = False
        Me.HeaderLockstatus2.Text = "AUS"
        Me.HeaderLockstatus2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderLockstatus2.TextBackColor = System.Drawing.Color.Red
        Me.HeaderLockstatus2.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLockstatus2.TextForeColor = System.Drawing.Color.Yellow
        '
        'cmdLockStatus
        '
        Me.cmdLockStatus.ButtonLike = True
        Me.cmdLockStatus.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdLockStatus.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdLockStatus.Height = 20
        Me.cmdLockStatus.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.cmdLockStatus.ItemWidth = 120
        Me.cmdLockStatus.Label = "-"
        Me.cmdLockStatus.LabelDrawShortcuts = True
        Me.cmdLockStatus.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLockStatus.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdLockStatus.LabelWidth = 0
        Me.cmdLockStatus.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdLockStatus.Name = "cmdLockStatus"
        Me.cmdLockStatus.NewLine = False
        Me.cmdLockStatus.Rechtsklick_möglich = False
        Me.cmdLockStatus.Text = "einlo&ggen"
        Me.cmdLockStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdLockStatus.TextDrawShortcuts = True
        Me.cmdLockStatus.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdLockStatus.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLockStatus.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 4
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item3.Name = "Item3"
        Me.Item3.Visible = False
        '
        'HeaderPowersearch
        '
        Me.HeaderPowersearch.Enabled = False
        Me.HeaderPowersearch.Height = 20
        Me.HeaderPowersearch.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.HeaderPowersearch.ItemWidth = 155
        Me.HeaderPowersearch.Label = "Prismensuche:"
        Me.HeaderPowersearch.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderPowersearch.LabelWidth = 100
        Me.HeaderPowersearch.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderPowersearch.Name = "HeaderPowersearch"
        Me.HeaderPowersearch.Visible = False
        '
        'cmdPrismensuche
        '
        Me.cmdPrismensuche.ButtonLike = True
        Me.cmdPrismensuche.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdPrismensuche.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdPrismensuche.Height = 20
        Me.cmdPrismensuche.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.cmdPrismensuche.Label = " "
        Me.cmdPrismensuche.LabelDrawShortcuts = True
        Me.cmdPrismensuche.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPrismensuche.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdPrismensuche.LabelWidth = 5
        Me.cmdPrismensuche.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdPrismensuche.Name = "cmdPrismensuche"
        Me.cmdPrismensuche.NewLine = False
        Me.cmdPrismensuche.Rechtsklick_möglich = False
        Me.cmdPrismensuche.Text = "sta&rten"
        Me.cmdPrismensuche.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPrismensuche.TextDrawShortcuts = True
        Me.cmdPrismensuche.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPrismensuche.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPrismensuche.TextShortcutForeColor = System.Drawing.Color.Red
        Me.cmdPrismensuche.Visible = False
        '
        'cmbMessmodus
        '
        Me.cmbMessmodus.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbMessmodus.Height = 20
        Me.cmbMessmodus.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmbMessmodus.Label = "Messmodus:"
        Me.cmbMessmodus.LabelDrawShortcuts = True
        Me.cmbMessmodus.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmbMessmodus.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbMessmodus.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbMessmodus.LabelWidth = 160
        Me.cmbMessmodus.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbMessmodus.Name = "cmbMessmodus"
        Me.cmbMessmodus.SelectedIndex = 0
        Me.cmbMessmodus.StringData = New String() {"IR Standard", "IR schnell"}
        Me.cmbMessmodus.Text = "IR Standard"
        Me.cmbMessmodus.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cmbMessmodus.Visible = False
        '
        'Item20
        '
        Me.Item20.Enabled = False
        Me.Item20.Height = 2
        Me.Item20.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item20.Name = "Item20"
        Me.Item20.Visible = False
        '
        'cmbCheckIDModus
        '
        Me.cmbCheckIDModus.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbCheckIDModus.Height = 20
        Me.cmbCheckIDModus.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmbCheckIDModus.Label = "akt. Prismen-ID prüfen:"
        Me.cmbCheckIDModus.LabelDrawShortcuts = True
        Me.cmbCheckIDModus.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmbCheckIDModus.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbCheckIDModus.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbCheckIDModus.LabelWidth = 160
        Me.cmbCheckIDModus.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbCheckIDModus.Name = "cmbCheckIDModus"
        Me.cmbCheckIDModus.SelectedIndex = 2
        Me.cmbCheckIDModus.StringData = New String() {"nur Suche", "Suche & Messung", "immer"}
        Me.cmbCheckIDModus.Text = "immer"
        Me.cmbCheckIDModus.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cmbCheckIDModus.Visible = False
        '
        'Item18
        '
        Me.Item18.Enabled = False
        Me.Item18.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item18.Name = "Item18"
        '
        'ItemMessungTesten
        '
        Me.ItemMessungTesten.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.ItemMessungTesten.LabelWidth = 0
        Me.ItemMessungTesten.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.ItemMessungTesten.Name = "ItemMessungTesten"
        Me.ItemMessungTesten.Text = "Messung testen:"
        Me.ItemMessungTesten.TextFont = New System.Drawing.Font("Tahoma", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        '
        'ItemPageBreak_MideVo3
        '
        Me.ItemPageBreak_MideVo3.Name = "ItemPageBreak_MideVo3"
        Me.ItemPageBreak_MideVo3.Text = "    Str. Mess"
        Me.ItemPageBreak_MideVo3.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item19
        '
        Me.Item19.Enabled = False
        Me.Item19.Height = 20
        Me.Item19.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item19.Name = "Item19"
        '
        'Item4
        '
        Me.Item4.Height = 40
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item4.ItemWidth = 130
        Me.Item4.LabelHeight = 0
        Me.Item4.Name = "Item4"
        Me.Item4.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.Item4.Text = "Geschwindigkeit Joystick:"
        Me.Item4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Item4.TextFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        '
        'Item15
        '
        Me.Item15.Height = 40
        Me.Item15.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item15.LabelHeight = 0
        Me.Item15.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.Item15.Name = "Item15"
        Me.Item15.NewLine = False
        Me.Item15.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.Item15.Text = "Suchsektor (Gon):"
        Me.Item15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Item15.TextFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        '
        'Item16
        '
        Me.Item16.Enabled = False
        Me.Item16.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item16.ItemWidth = 155
        Me.Item16.Label = "H:"
        Me.Item16.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Item16.LabelForeColor = System.Drawing.Color.Red
        Me.Item16.LabelWidth = 150
        Me.Item16.Name = "Item16"
        '
        'txtSuchsektor_H
        '
        Me.txtSuchsektor_H.Beschreibung_OnScreen_Tastatur = ""
        Me.txtSuchsektor_H.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSuchsektor_H.ItemWidth = 50
        Me.txtSuchsektor_H.LabelDrawShortcuts = True
        Me.txtSuchsektor_H.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtSuchsektor_H.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtSuchsektor_H.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtSuchsektor_H.LabelWidth = 0
        Me.txtSuchsektor_H.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtSuchsektor_H.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.txtSuchsektor_H.Name = "txtSuchsektor_H"
        Me.txtSuchsektor_H.NewLine = False
        Me.txtSuchsektor_H.NoneText = "0"
        Me.txtSuchsektor_H.ShowArrows = False
        Me.txtSuchsektor_H.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSuchsektor_H.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.NoSpinner
        Me.txtSuchsektor_H.UpDownWidth = 0
        '
        'Item17
        '
        Me.Item17.Enabled = False
        Me.Item17.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item17.ItemWidth = 25
        Me.Item17.Label = "V:"
        Me.Item17.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Item17.LabelForeColor = System.Drawing.Color.Red
        Me.Item17.LabelWidth = 15
        Me.Item17.Name = "Item17"
        Me.Item17.NewLine = False
        '
        'txtSuchsektor_V
        '
        Me.txtSuchsektor_V.Beschreibung_OnScreen_Tastatur = ""
        Me.txtSuchsektor_V.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSuchsektor_V.ItemWidth = 50
        Me.txtSuchsektor_V.LabelDrawShortcuts = True
        Me.txtSuchsektor_V.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSuchsektor_V.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtSuchsektor_V.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtSuchsektor_V.LabelWidth = 0
        Me.txtSuchsektor_V.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtSuchsektor_V.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.txtSuchsektor_V.Name = "txtSuchsektor_V"
        Me.txtSuchsektor_V.NewLine = False
        Me.txtSuchsektor_V.NoneText = "0"
        Me.txtSuchsektor_V.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSuchsektor_V.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.NoSpinner
        Me.txtSuchsektor_V.UpDownWidth = 0
        '
        'Item9
        '
        Me.Item9.Enabled = False
        Me.Item9.Height = 44
        Me.Item9.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item9.LabelWidth = 0
        Me.Item9.Name = "Item9"
        '
        'cmdJoystick_Stop
        '
        Me.cmdJoystick_Stop.ButtonLike = True
        Me.cmdJoystick_Stop.Enabled = False
        Me.cmdJoystick_Stop.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdJoystick_Stop.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdJoystick_Stop.Height = 24
        Me.cmdJoystick_Stop.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.cmdJoystick_Stop.ItemWidth = 100
        Me.cmdJoystick_Stop.Label = " "
        Me.cmdJoystick_Stop.LabelDrawShortcuts = True
        Me.cmdJoystick_Stop.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdJoystick_Stop.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdJoystick_Stop.LabelWidth = 26
        Me.cmdJoystick_Stop.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdJoystick_Stop.Name = "cmdJoystick_Stop"
        Me.cmdJoystick_Stop.Rechtsklick_möglich = False
        Me.cmdJoystick_Stop.Text = "&Stop"
        Me.cmdJoystick_Stop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdJoystick_Stop.TextDrawShortcuts = True
        Me.cmdJoystick_Stop.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdJoystick_Stop.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdJoystick_Stop.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'cmdJoystick_Prisma
        '
        Me.cmdJoystick_Prisma.ButtonLike = True
        Me.cmdJoystick_Prisma.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdJoystick_Prisma.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdJoystick_Prisma.Height = 24
        Me.cmdJoystick_Prisma.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.cmdJoystick_Prisma.ItemWidth = 270
        Me.cmdJoystick_Prisma.Label = " "
        Me.cmdJoystick_Prisma.LabelDrawShortcuts = True
        Me.cmdJoystick_Prisma.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdJoystick_Prisma.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdJoystick_Prisma.LabelWidth = 30
        Me.cmdJoystick_Prisma.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdJoystick_Prisma.Name = "cmdJoystick_Prisma"
        Me.cmdJoystick_Prisma.NewLine = False
        Me.cmdJoystick_Prisma.Rechtsklick_möglich = False
        Me.cmdJoystick_Prisma.Text = "&Prisma suchen"
        Me.cmdJoystick_Prisma.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdJoystick_Prisma.TextDrawShortcuts = True
        Me.cmdJoystick_Prisma.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdJoystick_Prisma.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdJoystick_Prisma.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 14
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item8.Name = "Item8"
        '
        'ItemRichtung
        '
        Me.ItemRichtung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.ItemRichtung.Label = "Richtung:"
        Me.ItemRichtung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ItemRichtung.LabelWidth = 190
        Me.ItemRichtung.Name = "ItemRichtung"
        Me.ItemRichtung.Text = "-"
        Me.ItemRichtung.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemRichtung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ItemRichtung.Visible = False
        '
        'Item10
        '
        Me.Item10.Enabled = False
        Me.Item10.Height = 2
        Me.Item10.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.Item10.Name = "Item10"
        '
        'ItemZenit
        '
        Me.ItemZenit.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Flat
        Me.ItemZenit.Label = "Zenit:"
        Me.ItemZenit.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ItemZenit.LabelWidth = 190
        Me.ItemZenit.Name = "ItemZenit"
        Me.ItemZenit.Text = "-"
        Me.ItemZenit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemZenit.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ItemZenit.Visible = False
        '
        'ItemPageBreak_MideVo2
        '
        Me.ItemPageBreak_MideVo2.Name = "ItemPageBreak_MideVo2"
        Me.ItemPageBreak_MideVo2.Text = " Prismensuche"
        Me.ItemPageBreak_MideVo2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HScrollBar_Joystick_Geschwindigkeit
        '
        Me.HScrollBar_Joystick_Geschwindigkeit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HScrollBar_Joystick_Geschwindigkeit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HScrollBar_Joystick_Geschwindigkeit.LargeChange = 4
        Me.HScrollBar_Joystick_Geschwindigkeit.Location = New System.Drawing.Point(3, 58)
        Me.HScrollBar_Joystick_Geschwindigkeit.Maximum = 16
        Me.HScrollBar_Joystick_Geschwindigkeit.Name = "HScrollBar_Joystick_Geschwindigkeit"
        Me.HScrollBar_Joystick_Geschwindigkeit.Size = New System.Drawing.Size(119, 18)
        Me.HScrollBar_Joystick_Geschwindigkeit.TabIndex = 86
        Me.HScrollBar_Joystick_Geschwindigkeit.TrackClickBehavior = Renvaren.Controls.ScrollBar.ScrollBarTrackClickBehavior.JumpToPosition
        Me.HScrollBar_Joystick_Geschwindigkeit.Value = 4
        Me.HScrollBar_Joystick_Geschwindigkeit.Visible = False
        '
        'ctrlTelemetrieTachymeterMenü_DORTATOR
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.HScrollBar_Joystick_Geschwindigkeit)
        Me.Controls.Add(Me.cmdMessung_I)
        Me.Controls.Add(Me.cmdMessung_R)
        Me.Controls.Add(Me.lbTrenner2)
        Me.Controls.Add(Me.lbTrenner1)
        Me.Controls.Add(Me.pbBatterie)
        Me.Controls.Add(Me.CtrlLibelle1)
        Me.Controls.Add(Me.cmdJoystick_Unten)
        Me.Controls.Add(Me.cmdJoystick_Rechts)
        Me.Controls.Add(Me.cmdJoystick_Links)
        Me.Controls.Add(Me.cmdJoystick_Oben)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.cmdSchließen)
        Me.Controls.Add(Me.lbTitel)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlTelemetrieTachymeterMenü_DORTATOR"
        Me.Size = New System.Drawing.Size(280, 220)
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdJoystick_Oben, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdJoystick_Links, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdJoystick_Rechts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdJoystick_Unten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMessung_I, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMessung_R, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
