Partial Class ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS
    Inherits System.Windows.Forms.UserControl

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS))
        Dim ini_Marginpadding8 As Renvaren.Controls.ProgressBar.MarginPadding = New Renvaren.Controls.ProgressBar.MarginPadding(0, 0, 0, 0)
        Dim ini_Marginpadding6 As Renvaren.Controls.ProgressBar.MarginPadding = New Renvaren.Controls.ProgressBar.MarginPadding(0, 0, 0, 0)
        Dim ini_Marginpadding4 As Renvaren.Controls.ProgressBar.MarginPadding = New Renvaren.Controls.ProgressBar.MarginPadding(0, 0, 0, 0)
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLockstatus1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLockstatus2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdLockStatus = New ItemLink_MideVo()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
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
        Me.HeaderPowersearch = New Renvaren.Controls.DetailView.Item()
        Me.cmdPowersearch_L = New ItemLink_MideVo()
        Me.cmdPowersearch_R = New ItemLink_MideVo()
        Me.cmdPowersearch_H = New ItemLink_MideVo()
        Me.ItemPageBreak_MideVo1 = New ItemPageBreak_MideVo()
        Me.Item11 = New Renvaren.Controls.DetailView.Item()
        Me.cmbPrisma = New ItemCombobox_MideVo()
        Me.ItemPrismaADD = New Renvaren.Controls.DetailView.Item()
        Me.Item12 = New Renvaren.Controls.DetailView.Item()
        Me.txtTemperatur = New ItemNumeric_MideVo()
        Me.Item13 = New Renvaren.Controls.DetailView.Item()
        Me.Item16 = New Renvaren.Controls.DetailView.Item()
        Me.txtLuftdruck = New ItemNumeric_MideVo()
        Me.Item14 = New Renvaren.Controls.DetailView.Item()
        Me.Item15 = New Renvaren.Controls.DetailView.Item()
        Me.ItemPPM = New Renvaren.Controls.DetailView.Item()
        Me.ItemPPM2 = New Renvaren.Controls.DetailView.Item()
        Me.ItemPageBreak_MideVo4 = New ItemPageBreak_MideVo()
        Me.ItemPageBreak_MideVo3 = New ItemPageBreak_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderJoystick_Status_H = New Renvaren.Controls.DetailView.Item()
        Me.HeaderJoystick_Status_V = New Renvaren.Controls.DetailView.Item()
        Me.Item9 = New Renvaren.Controls.DetailView.Item()
        Me.cmdJoystick_Stop = New ItemLink_MideVo()
        Me.cmdJoystick_Prisma = New ItemLink_MideVo()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.ItemRichtung = New Renvaren.Controls.DetailView.Item()
        Me.Item10 = New Renvaren.Controls.DetailView.Item()
        Me.ItemZenit = New Renvaren.Controls.DetailView.Item()
        Me.ItemPageBreak_MideVo2 = New ItemPageBreak_MideVo()
        Me.Item17 = New Renvaren.Controls.DetailView.Item()
        Me.cmdFoto = New ItemLink_MideVo()
        Me.ItemPageBreak_MideVo5 = New ItemPageBreak_MideVo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSchließen = New MideVo_Controls.ImageButton_MideVo()
        Me.lbStatus = New System.Windows.Forms.Label()
        Me.cmdJoystick_Oben = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdJoystick_Links = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdJoystick_Rechts = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdJoystick_Unten = New MideVo_Controls.ImageButton_MideVo()
        Me.CtrlLibelle1 = New GEO_mobile.ctrlLibelle_mit_Werten()
        Me.tmrWinkel = New System.Windows.Forms.Timer()
        Me.pgb_H = New Renvaren.Controls.ProgressBar.ProgressBar()
        Me.pgb_H2 = New Renvaren.Controls.ProgressBar.ProgressBar()
        Me.pgb_V2 = New Renvaren.Controls.ProgressBar.ProgressBar()
        Me.pgb_V = New Renvaren.Controls.ProgressBar.ProgressBar()
        Me.picKamera = New System.Windows.Forms.PictureBox()
        Me.pbBatterie = New Renvaren.Controls.ProgressBar.ProgressBar()
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdJoystick_Oben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdJoystick_Links, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdJoystick_Rechts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdJoystick_Unten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Gray
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.White, CType(0, Renvaren.Controls.DetailView.FillDirection))
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.HeaderLockstatus1)
        Me.DetailView1.Items.Add(Me.HeaderLockstatus2)
        Me.DetailView1.Items.Add(Me.cmdLockStatus)
        Me.DetailView1.Items.Add(Me.Item3)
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
        Me.DetailView1.Items.Add(Me.HeaderPowersearch)
        Me.DetailView1.Items.Add(Me.cmdPowersearch_L)
        Me.DetailView1.Items.Add(Me.cmdPowersearch_R)
        Me.DetailView1.Items.Add(Me.cmdPowersearch_H)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo1)
        Me.DetailView1.Items.Add(Me.Item11)
        Me.DetailView1.Items.Add(Me.cmbPrisma)
        Me.DetailView1.Items.Add(Me.ItemPrismaADD)
        Me.DetailView1.Items.Add(Me.Item12)
        Me.DetailView1.Items.Add(Me.txtTemperatur)
        Me.DetailView1.Items.Add(Me.Item13)
        Me.DetailView1.Items.Add(Me.Item16)
        Me.DetailView1.Items.Add(Me.txtLuftdruck)
        Me.DetailView1.Items.Add(Me.Item14)
        Me.DetailView1.Items.Add(Me.Item15)
        Me.DetailView1.Items.Add(Me.ItemPPM)
        Me.DetailView1.Items.Add(Me.ItemPPM2)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo4)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo3)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.HeaderJoystick_Status_H)
        Me.DetailView1.Items.Add(Me.HeaderJoystick_Status_V)
        Me.DetailView1.Items.Add(Me.Item9)
        Me.DetailView1.Items.Add(Me.cmdJoystick_Stop)
        Me.DetailView1.Items.Add(Me.cmdJoystick_Prisma)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.ItemRichtung)
        Me.DetailView1.Items.Add(Me.Item10)
        Me.DetailView1.Items.Add(Me.ItemZenit)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo2)
        Me.DetailView1.Items.Add(Me.Item17)
        Me.DetailView1.Items.Add(Me.cmdFoto)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo5)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagerHeight = 23
        Me.DetailView1.PagesNoPrefix = False
        Me.DetailView1.PagingStyle = CType(1, Renvaren.Controls.DetailView.RenvarenPageStyle)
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
        Me.Item1.Height = 22
        Me.Item1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item1.Name = "Item1"
        '
        'HeaderLockstatus1
        '
        Me.HeaderLockstatus1.Enabled = False
        Me.HeaderLockstatus1.Height = 20
        Me.HeaderLockstatus1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderLockstatus1.ItemWidth = 100
        Me.HeaderLockstatus1.Label = "Lockstatus:"
        Me.HeaderLockstatus1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLockstatus1.LabelWidth = 100
        Me.HeaderLockstatus1.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.HeaderLockstatus1.Name = "HeaderLockstatus1"
        '
        'HeaderLockstatus2
        '
        Me.HeaderLockstatus2.Height = 20
        Me.HeaderLockstatus2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderLockstatus2.ItemWidth = 60
        Me.HeaderLockstatus2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLockstatus2.LabelWidth = 5
        Me.HeaderLockstatus2.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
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
        Me.cmdLockStatus.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdLockStatus.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdLockStatus.Height = 20
        Me.cmdLockStatus.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdLockStatus.ItemWidth = 120
        Me.cmdLockStatus.Label = "-"
        Me.cmdLockStatus.LabelDrawShortcuts = True
        Me.cmdLockStatus.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLockStatus.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdLockStatus.LabelWidth = 0
        Me.cmdLockStatus.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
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
        Me.Item3.Height = 7
        Me.Item3.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item3.Name = "Item3"
        '
        'HeaderAutoLock1
        '
        Me.HeaderAutoLock1.Enabled = False
        Me.HeaderAutoLock1.Height = 20
        Me.HeaderAutoLock1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderAutoLock1.ItemWidth = 100
        Me.HeaderAutoLock1.Label = "auto. Einlog.:"
        Me.HeaderAutoLock1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAutoLock1.LabelWidth = 100
        Me.HeaderAutoLock1.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.HeaderAutoLock1.Name = "HeaderAutoLock1"
        '
        'HeaderAutoLock2
        '
        Me.HeaderAutoLock2.Height = 20
        Me.HeaderAutoLock2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderAutoLock2.ItemWidth = 60
        Me.HeaderAutoLock2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAutoLock2.LabelWidth = 5
        Me.HeaderAutoLock2.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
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
        Me.cmdAutoLock.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdAutoLock.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdAutoLock.Height = 20
        Me.cmdAutoLock.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdAutoLock.ItemWidth = 120
        Me.cmdAutoLock.Label = "-"
        Me.cmdAutoLock.LabelDrawShortcuts = True
        Me.cmdAutoLock.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdAutoLock.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdAutoLock.LabelWidth = 0
        Me.cmdAutoLock.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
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
        Me.Item6.Height = 7
        Me.Item6.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item6.Name = "Item6"
        '
        'HeaderATR1
        '
        Me.HeaderATR1.Enabled = False
        Me.HeaderATR1.Height = 20
        Me.HeaderATR1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderATR1.ItemWidth = 100
        Me.HeaderATR1.Label = "ATR autom.:"
        Me.HeaderATR1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderATR1.LabelWidth = 100
        Me.HeaderATR1.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.HeaderATR1.Name = "HeaderATR1"
        '
        'HeaderATR2
        '
        Me.HeaderATR2.Height = 20
        Me.HeaderATR2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderATR2.ItemWidth = 60
        Me.HeaderATR2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderATR2.LabelWidth = 5
        Me.HeaderATR2.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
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
        Me.cmdATR.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdATR.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdATR.Height = 20
        Me.cmdATR.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdATR.ItemWidth = 120
        Me.cmdATR.Label = "-"
        Me.cmdATR.LabelDrawShortcuts = True
        Me.cmdATR.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdATR.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdATR.LabelWidth = 0
        Me.cmdATR.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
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
        Me.Item2.Height = 7
        Me.Item2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item2.Name = "Item2"
        '
        'HeaderTracklight1
        '
        Me.HeaderTracklight1.Enabled = False
        Me.HeaderTracklight1.Height = 20
        Me.HeaderTracklight1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderTracklight1.ItemWidth = 100
        Me.HeaderTracklight1.Label = "Tracklight:"
        Me.HeaderTracklight1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTracklight1.LabelWidth = 100
        Me.HeaderTracklight1.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.HeaderTracklight1.Name = "HeaderTracklight1"
        '
        'HeaderTracklight2
        '
        Me.HeaderTracklight2.Height = 20
        Me.HeaderTracklight2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderTracklight2.ItemWidth = 60
        Me.HeaderTracklight2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTracklight2.LabelWidth = 5
        Me.HeaderTracklight2.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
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
        Me.cmdTracklight.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdTracklight.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdTracklight.Height = 20
        Me.cmdTracklight.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdTracklight.ItemWidth = 120
        Me.cmdTracklight.Label = "-"
        Me.cmdTracklight.LabelDrawShortcuts = True
        Me.cmdTracklight.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdTracklight.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdTracklight.LabelWidth = 0
        Me.cmdTracklight.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.cmdTracklight.Name = "cmdTracklight"
        Me.cmdTracklight.NewLine = False
        Me.cmdTracklight.Rechtsklick_möglich = False
        Me.cmdTracklight.Text = "einschal&ten"
        Me.cmdTracklight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdTracklight.TextDrawShortcuts = True
        Me.cmdTracklight.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdTracklight.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdTracklight.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 7
        Me.Item5.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item5.Name = "Item5"
        '
        'HeaderLaserpointer1
        '
        Me.HeaderLaserpointer1.Enabled = False
        Me.HeaderLaserpointer1.Height = 20
        Me.HeaderLaserpointer1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderLaserpointer1.ItemWidth = 100
        Me.HeaderLaserpointer1.Label = "Laserpointer:"
        Me.HeaderLaserpointer1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLaserpointer1.LabelWidth = 100
        Me.HeaderLaserpointer1.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.HeaderLaserpointer1.Name = "HeaderLaserpointer1"
        '
        'HeaderLaserpointer2
        '
        Me.HeaderLaserpointer2.Height = 20
        Me.HeaderLaserpointer2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderLaserpointer2.ItemWidth = 60
        Me.HeaderLaserpointer2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLaserpointer2.LabelWidth = 5
        Me.HeaderLaserpointer2.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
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
        Me.cmdLaserpointer.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdLaserpointer.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdLaserpointer.Height = 20
        Me.cmdLaserpointer.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdLaserpointer.ItemWidth = 120
        Me.cmdLaserpointer.Label = "-"
        Me.cmdLaserpointer.LabelDrawShortcuts = True
        Me.cmdLaserpointer.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLaserpointer.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdLaserpointer.LabelWidth = 0
        Me.cmdLaserpointer.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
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
        Me.Item7.Height = 7
        Me.Item7.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item7.Name = "Item7"
        '
        'HeaderPowersearch
        '
        Me.HeaderPowersearch.Enabled = False
        Me.HeaderPowersearch.Height = 20
        Me.HeaderPowersearch.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderPowersearch.ItemWidth = 100
        Me.HeaderPowersearch.Label = "Powersearch:"
        Me.HeaderPowersearch.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderPowersearch.LabelWidth = 100
        Me.HeaderPowersearch.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.HeaderPowersearch.Name = "HeaderPowersearch"
        '
        'cmdPowersearch_L
        '
        Me.cmdPowersearch_L.ButtonLike = True
        Me.cmdPowersearch_L.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPowersearch_L.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPowersearch_L.Height = 20
        Me.cmdPowersearch_L.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdPowersearch_L.ItemWidth = 60
        Me.cmdPowersearch_L.Label = " "
        Me.cmdPowersearch_L.LabelDrawShortcuts = True
        Me.cmdPowersearch_L.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPowersearch_L.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdPowersearch_L.LabelWidth = 5
        Me.cmdPowersearch_L.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.cmdPowersearch_L.Name = "cmdPowersearch_L"
        Me.cmdPowersearch_L.NewLine = False
        Me.cmdPowersearch_L.Rechtsklick_möglich = False
        Me.cmdPowersearch_L.Text = "&L"
        Me.cmdPowersearch_L.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPowersearch_L.TextDrawShortcuts = True
        Me.cmdPowersearch_L.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPowersearch_L.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPowersearch_L.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'cmdPowersearch_R
        '
        Me.cmdPowersearch_R.ButtonLike = True
        Me.cmdPowersearch_R.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPowersearch_R.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPowersearch_R.Height = 20
        Me.cmdPowersearch_R.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdPowersearch_R.ItemWidth = 60
        Me.cmdPowersearch_R.Label = "-"
        Me.cmdPowersearch_R.LabelDrawShortcuts = True
        Me.cmdPowersearch_R.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPowersearch_R.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdPowersearch_R.LabelWidth = 0
        Me.cmdPowersearch_R.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.cmdPowersearch_R.Name = "cmdPowersearch_R"
        Me.cmdPowersearch_R.NewLine = False
        Me.cmdPowersearch_R.Rechtsklick_möglich = False
        Me.cmdPowersearch_R.Text = "&R"
        Me.cmdPowersearch_R.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPowersearch_R.TextDrawShortcuts = True
        Me.cmdPowersearch_R.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPowersearch_R.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPowersearch_R.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'cmdPowersearch_H
        '
        Me.cmdPowersearch_H.ButtonLike = True
        Me.cmdPowersearch_H.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPowersearch_H.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPowersearch_H.Height = 20
        Me.cmdPowersearch_H.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdPowersearch_H.ItemWidth = 60
        Me.cmdPowersearch_H.Label = "-"
        Me.cmdPowersearch_H.LabelDrawShortcuts = True
        Me.cmdPowersearch_H.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPowersearch_H.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdPowersearch_H.LabelWidth = 0
        Me.cmdPowersearch_H.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.cmdPowersearch_H.Name = "cmdPowersearch_H"
        Me.cmdPowersearch_H.NewLine = False
        Me.cmdPowersearch_H.Rechtsklick_möglich = False
        Me.cmdPowersearch_H.Text = "&H"
        Me.cmdPowersearch_H.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPowersearch_H.TextDrawShortcuts = True
        Me.cmdPowersearch_H.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPowersearch_H.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPowersearch_H.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'ItemPageBreak_MideVo1
        '
        Me.ItemPageBreak_MideVo1.Name = "ItemPageBreak_MideVo1"
        Me.ItemPageBreak_MideVo1.Text = "Status "
        Me.ItemPageBreak_MideVo1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item11
        '
        Me.Item11.Enabled = False
        Me.Item11.Height = 30
        Me.Item11.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item11.Name = "Item11"
        '
        'cmbPrisma
        '
        Me.cmbPrisma.DropDownStyle = CType(1, Renvaren.Controls.DetailView.RenvarenComboBoxStyle)
        Me.cmbPrisma.Height = 18
        Me.cmbPrisma.ItemBorder = CType(2, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmbPrisma.Label = "&Prisma:"
        Me.cmbPrisma.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbPrisma.LabelDrawShortcuts = True
        Me.cmbPrisma.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbPrisma.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbPrisma.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbPrisma.LabelWidth = 65
        Me.cmbPrisma.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.cmbPrisma.Name = "cmbPrisma"
        Me.cmbPrisma.SelectedIndex = 0
        Me.cmbPrisma.StringData = New String() {"Standard"}
        Me.cmbPrisma.Text = "Standard"
        '
        'ItemPrismaADD
        '
        Me.ItemPrismaADD.Height = 18
        Me.ItemPrismaADD.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.ItemPrismaADD.LabelWidth = 65
        Me.ItemPrismaADD.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.ItemPrismaADD.Name = "ItemPrismaADD"
        Me.ItemPrismaADD.Text = "Additionskonstante: 0.000m"
        Me.ItemPrismaADD.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item12
        '
        Me.Item12.Enabled = False
        Me.Item12.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item12.Name = "Item12"
        '
        'txtTemperatur
        '
        Me.txtTemperatur.AutoCorrectValue = True
        Me.txtTemperatur.Beschreibung_OnScreen_Tastatur = ""
        Me.txtTemperatur.Disto_unterstützt = False
        Me.txtTemperatur.Height = 18
        Me.txtTemperatur.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTemperatur.ItemWidth = 160
        Me.txtTemperatur.Label = "&Temperatur:"
        Me.txtTemperatur.LabelDrawShortcuts = True
        Me.txtTemperatur.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtTemperatur.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtTemperatur.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtTemperatur.LabelWidth = 90
        Me.txtTemperatur.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.txtTemperatur.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.txtTemperatur.Minimum = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.txtTemperatur.Name = "txtTemperatur"
        Me.txtTemperatur.NumericValue = New Decimal(New Integer() {20, 0, 0, 0})
        Me.txtTemperatur.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTemperatur.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtTemperatur.UpDownAlign = CType(6, Renvaren.Controls.NumericUpDown.UpDownAlignment)
        '
        'Item13
        '
        Me.Item13.Height = 18
        Me.Item13.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item13.ItemWidth = 25
        Me.Item13.Label = "°C"
        Me.Item13.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Item13.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Item13.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.Item13.Name = "Item13"
        Me.Item13.NewLine = False
        '
        'Item16
        '
        Me.Item16.Enabled = False
        Me.Item16.Height = 4
        Me.Item16.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item16.Name = "Item16"
        '
        'txtLuftdruck
        '
        Me.txtLuftdruck.AutoCorrectValue = True
        Me.txtLuftdruck.Beschreibung_OnScreen_Tastatur = ""
        Me.txtLuftdruck.Disto_unterstützt = False
        Me.txtLuftdruck.Height = 18
        Me.txtLuftdruck.ItemWidth = 160
        Me.txtLuftdruck.Label = "&Luftdruck:"
        Me.txtLuftdruck.LabelDrawShortcuts = True
        Me.txtLuftdruck.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtLuftdruck.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtLuftdruck.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtLuftdruck.LabelWidth = 90
        Me.txtLuftdruck.Maximum = New Decimal(New Integer() {1100, 0, 0, 0})
        Me.txtLuftdruck.Minimum = New Decimal(New Integer() {900, 0, 0, 0})
        Me.txtLuftdruck.Name = "txtLuftdruck"
        Me.txtLuftdruck.NumericValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtLuftdruck.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLuftdruck.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtLuftdruck.UpDownAlign = CType(6, Renvaren.Controls.NumericUpDown.UpDownAlignment)
        '
        'Item14
        '
        Me.Item14.Height = 18
        Me.Item14.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item14.ItemWidth = 25
        Me.Item14.Label = "hPa"
        Me.Item14.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Item14.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Item14.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.Item14.Name = "Item14"
        Me.Item14.NewLine = False
        '
        'Item15
        '
        Me.Item15.Enabled = False
        Me.Item15.Height = 18
        Me.Item15.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item15.Name = "Item15"
        '
        'ItemPPM
        '
        Me.ItemPPM.Height = 18
        Me.ItemPPM.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.ItemPPM.LabelWidth = 10
        Me.ItemPPM.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.ItemPPM.Name = "ItemPPM"
        Me.ItemPPM.Text = "PPM (gerechnet):"
        Me.ItemPPM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemPPM.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'ItemPPM2
        '
        Me.ItemPPM2.Height = 18
        Me.ItemPPM2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.ItemPPM2.LabelWidth = 10
        Me.ItemPPM2.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.ItemPPM2.Name = "ItemPPM2"
        Me.ItemPPM2.Text = "-"
        Me.ItemPPM2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemPPM2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPageBreak_MideVo4
        '
        Me.ItemPageBreak_MideVo4.Name = "ItemPageBreak_MideVo4"
        Me.ItemPageBreak_MideVo4.Text = "Prisma "
        Me.ItemPageBreak_MideVo4.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPageBreak_MideVo3
        '
        Me.ItemPageBreak_MideVo3.Name = "ItemPageBreak_MideVo3"
        Me.ItemPageBreak_MideVo3.Text = "Libelle "
        Me.ItemPageBreak_MideVo3.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item4
        '
        Me.Item4.Height = 40
        Me.Item4.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item4.LabelWidth = 0
        Me.Item4.LineAlign = CType(2, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.Item4.Name = "Item4"
        Me.Item4.Text = "Drehgeschwindigkeit:"
        Me.Item4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Item4.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        '
        'HeaderJoystick_Status_H
        '
        Me.HeaderJoystick_Status_H.Height = 18
        Me.HeaderJoystick_Status_H.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderJoystick_Status_H.ItemWidth = 130
        Me.HeaderJoystick_Status_H.Label = "H:"
        Me.HeaderJoystick_Status_H.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderJoystick_Status_H.LabelWidth = 20
        Me.HeaderJoystick_Status_H.Name = "HeaderJoystick_Status_H"
        Me.HeaderJoystick_Status_H.Text = "-0.000"
        Me.HeaderJoystick_Status_H.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderJoystick_Status_V
        '
        Me.HeaderJoystick_Status_V.Height = 20
        Me.HeaderJoystick_Status_V.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderJoystick_Status_V.Label = "V:"
        Me.HeaderJoystick_Status_V.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderJoystick_Status_V.LabelWidth = 20
        Me.HeaderJoystick_Status_V.Name = "HeaderJoystick_Status_V"
        Me.HeaderJoystick_Status_V.NewLine = False
        Me.HeaderJoystick_Status_V.Text = "-0.000"
        Me.HeaderJoystick_Status_V.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item9
        '
        Me.Item9.Enabled = False
        Me.Item9.Height = 40
        Me.Item9.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item9.LabelWidth = 0
        Me.Item9.Name = "Item9"
        '
        'cmdJoystick_Stop
        '
        Me.cmdJoystick_Stop.ButtonLike = True
        Me.cmdJoystick_Stop.Enabled = False
        Me.cmdJoystick_Stop.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdJoystick_Stop.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdJoystick_Stop.Height = 24
        Me.cmdJoystick_Stop.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdJoystick_Stop.ItemWidth = 100
        Me.cmdJoystick_Stop.Label = " "
        Me.cmdJoystick_Stop.LabelDrawShortcuts = True
        Me.cmdJoystick_Stop.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdJoystick_Stop.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdJoystick_Stop.LabelWidth = 25
        Me.cmdJoystick_Stop.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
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
        Me.cmdJoystick_Prisma.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdJoystick_Prisma.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdJoystick_Prisma.Height = 24
        Me.cmdJoystick_Prisma.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdJoystick_Prisma.ItemWidth = 270
        Me.cmdJoystick_Prisma.Label = " "
        Me.cmdJoystick_Prisma.LabelDrawShortcuts = True
        Me.cmdJoystick_Prisma.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdJoystick_Prisma.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdJoystick_Prisma.LabelWidth = 30
        Me.cmdJoystick_Prisma.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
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
        Me.Item8.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item8.Name = "Item8"
        '
        'ItemRichtung
        '
        Me.ItemRichtung.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.ItemRichtung.Label = "Richtung:"
        Me.ItemRichtung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ItemRichtung.LabelWidth = 190
        Me.ItemRichtung.Name = "ItemRichtung"
        Me.ItemRichtung.Text = "123,4567"
        Me.ItemRichtung.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemRichtung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item10
        '
        Me.Item10.Enabled = False
        Me.Item10.Height = 2
        Me.Item10.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item10.Name = "Item10"
        '
        'ItemZenit
        '
        Me.ItemZenit.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.ItemZenit.Label = "Zenit:"
        Me.ItemZenit.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ItemZenit.LabelWidth = 190
        Me.ItemZenit.Name = "ItemZenit"
        Me.ItemZenit.Text = "123,456"
        Me.ItemZenit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemZenit.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPageBreak_MideVo2
        '
        Me.ItemPageBreak_MideVo2.Name = "ItemPageBreak_MideVo2"
        Me.ItemPageBreak_MideVo2.Text = "Joystick "
        Me.ItemPageBreak_MideVo2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item17
        '
        Me.Item17.Enabled = False
        Me.Item17.Height = 24
        Me.Item17.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item17.Name = "Item17"
        '
        'cmdFoto
        '
        Me.cmdFoto.ButtonLike = True
        Me.cmdFoto.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdFoto.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdFoto.Height = 24
        Me.cmdFoto.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdFoto.LabelDrawShortcuts = True
        Me.cmdFoto.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdFoto.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdFoto.LabelWidth = 0
        Me.cmdFoto.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.cmdFoto.Name = "cmdFoto"
        Me.cmdFoto.Rechtsklick_möglich = False
        Me.cmdFoto.Text = "Kamerabild aktualisieren"
        Me.cmdFoto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdFoto.TextDrawShortcuts = True
        Me.cmdFoto.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdFoto.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdFoto.TextShortcutForeColor = System.Drawing.Color.White
        '
        'ItemPageBreak_MideVo5
        '
        Me.ItemPageBreak_MideVo5.Name = "ItemPageBreak_MideVo5"
        Me.ItemPageBreak_MideVo5.Text = "Kamera "
        Me.ItemPageBreak_MideVo5.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 18)
        Me.Label1.Text = "Alrinor - Telemetrie"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdSchließen
        '
        Me.cmdSchließen.BackColor = System.Drawing.Color.Silver
        Me.cmdSchließen.BorderColor = System.Drawing.Color.Black
        Me.cmdSchließen.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdSchließen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSchließen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSchließen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdSchließen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdSchließen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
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
        Me.cmdJoystick_Oben.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdJoystick_Oben.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdJoystick_Oben.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdJoystick_Oben.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Oben.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Oben.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Oben.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdJoystick_Oben.ImageDefault = CType(resources.GetObject("cmdJoystick_Oben.ImageDefault"), System.Drawing.Image)
        Me.cmdJoystick_Oben.ImageVgaDefault = CType(resources.GetObject("cmdJoystick_Oben.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdJoystick_Oben.Location = New System.Drawing.Point(52, 70)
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
        Me.cmdJoystick_Links.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdJoystick_Links.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdJoystick_Links.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdJoystick_Links.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Links.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Links.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Links.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdJoystick_Links.ImageDefault = CType(resources.GetObject("cmdJoystick_Links.ImageDefault"), System.Drawing.Image)
        Me.cmdJoystick_Links.ImageVgaDefault = CType(resources.GetObject("cmdJoystick_Links.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdJoystick_Links.Location = New System.Drawing.Point(3, 100)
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
        Me.cmdJoystick_Rechts.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdJoystick_Rechts.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdJoystick_Rechts.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdJoystick_Rechts.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Rechts.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Rechts.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Rechts.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdJoystick_Rechts.ImageDefault = CType(resources.GetObject("cmdJoystick_Rechts.ImageDefault"), System.Drawing.Image)
        Me.cmdJoystick_Rechts.ImageVgaDefault = CType(resources.GetObject("cmdJoystick_Rechts.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdJoystick_Rechts.Location = New System.Drawing.Point(98, 100)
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
        Me.cmdJoystick_Unten.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdJoystick_Unten.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdJoystick_Unten.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdJoystick_Unten.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Unten.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Unten.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdJoystick_Unten.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdJoystick_Unten.ImageDefault = CType(resources.GetObject("cmdJoystick_Unten.ImageDefault"), System.Drawing.Image)
        Me.cmdJoystick_Unten.ImageVgaDefault = CType(resources.GetObject("cmdJoystick_Unten.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdJoystick_Unten.Location = New System.Drawing.Point(52, 130)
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
        'CtrlLibelle1
        '
        Me.CtrlLibelle1.BackColor = System.Drawing.Color.White
        Me.CtrlLibelle1.Location = New System.Drawing.Point(5, 21)
        Me.CtrlLibelle1.Name = "CtrlLibelle1"
        Me.CtrlLibelle1.Size = New System.Drawing.Size(138, 16)
        Me.CtrlLibelle1.TabIndex = 18
        Me.CtrlLibelle1.Visible = False
        '
        'tmrWinkel
        '
        Me.tmrWinkel.Interval = 500
        '
        'pgb_H
        '
        Me.pgb_H.BarColor = System.Drawing.Color.Red
        Me.pgb_H.BorderStyle = CType(0, Renvaren.Controls.ProgressBar.ProgressBarBorderStyle)
        Me.pgb_H.Location = New System.Drawing.Point(35, 40)
        Me.pgb_H.Maximum = 50
        Me.pgb_H.Name = "pgb_H"
        Me.pgb_H.RightToLeft = True
        Me.pgb_H.Size = New System.Drawing.Size(50, 18)
        Me.pgb_H.TabIndex = 21
        Me.pgb_H.Text = "0%"
        Me.pgb_H.Visible = False
        '
        'pgb_H2
        '
        Me.pgb_H2.BarColor = System.Drawing.Color.Green
        Me.pgb_H2.BarMargins = ini_Marginpadding8
        Me.pgb_H2.BorderStyle = CType(0, Renvaren.Controls.ProgressBar.ProgressBarBorderStyle)
        Me.pgb_H2.Location = New System.Drawing.Point(85, 40)
        Me.pgb_H2.Maximum = 50
        Me.pgb_H2.Name = "pgb_H2"
        Me.pgb_H2.Size = New System.Drawing.Size(50, 18)
        Me.pgb_H2.TabIndex = 22
        Me.pgb_H2.Text = "0%"
        Me.pgb_H2.Visible = False
        '
        'pgb_V2
        '
        Me.pgb_V2.BarColor = System.Drawing.Color.Green
        Me.pgb_V2.BarMargins = ini_Marginpadding6
        Me.pgb_V2.BorderStyle = CType(0, Renvaren.Controls.ProgressBar.ProgressBarBorderStyle)
        Me.pgb_V2.Location = New System.Drawing.Point(215, 40)
        Me.pgb_V2.Maximum = 50
        Me.pgb_V2.Name = "pgb_V2"
        Me.pgb_V2.Size = New System.Drawing.Size(50, 18)
        Me.pgb_V2.TabIndex = 26
        Me.pgb_V2.Text = "0%"
        Me.pgb_V2.Visible = False
        '
        'pgb_V
        '
        Me.pgb_V.BarColor = System.Drawing.Color.Red
        Me.pgb_V.BorderStyle = CType(0, Renvaren.Controls.ProgressBar.ProgressBarBorderStyle)
        Me.pgb_V.Location = New System.Drawing.Point(165, 40)
        Me.pgb_V.Maximum = 50
        Me.pgb_V.Name = "pgb_V"
        Me.pgb_V.RightToLeft = True
        Me.pgb_V.Size = New System.Drawing.Size(50, 18)
        Me.pgb_V.TabIndex = 25
        Me.pgb_V.Text = "0%"
        Me.pgb_V.Visible = False
        '
        'picKamera
        '
        Me.picKamera.Location = New System.Drawing.Point(60, 57)
        Me.picKamera.Name = "picKamera"
        Me.picKamera.Size = New System.Drawing.Size(160, 120)
        Me.picKamera.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picKamera.Visible = False
        '
        'pbBatterie
        '
        Me.pbBatterie.BackgroundColor = System.Drawing.Color.White
        Me.pbBatterie.BarBlockWidth = 8
        Me.pbBatterie.BarColor = System.Drawing.Color.Green
        Me.pbBatterie.BarGradientColor = New Renvaren.Controls.ProgressBar.GradientColor(System.Drawing.Color.GreenYellow, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DarkGreen, 50, 50, CType(1, Renvaren.Controls.ProgressBar.FillDirection))
        Me.pbBatterie.BarMargins = ini_Marginpadding4
        Me.pbBatterie.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.pbBatterie.ForeColor = System.Drawing.Color.Black
        Me.pbBatterie.Location = New System.Drawing.Point(237, 206)
        Me.pbBatterie.Name = "pbBatterie"
        Me.pbBatterie.ShowText = True
        Me.pbBatterie.Size = New System.Drawing.Size(43, 14)
        Me.pbBatterie.TabIndex = 30
        Me.pbBatterie.Text = "0%"
        Me.pbBatterie.Visible = False
        '
        'ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pbBatterie)
        Me.Controls.Add(Me.pgb_V2)
        Me.Controls.Add(Me.pgb_V)
        Me.Controls.Add(Me.pgb_H2)
        Me.Controls.Add(Me.pgb_H)
        Me.Controls.Add(Me.CtrlLibelle1)
        Me.Controls.Add(Me.cmdJoystick_Unten)
        Me.Controls.Add(Me.cmdJoystick_Rechts)
        Me.Controls.Add(Me.cmdJoystick_Links)
        Me.Controls.Add(Me.cmdJoystick_Oben)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.cmdSchließen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DetailView1)
        Me.Controls.Add(Me.picKamera)
        Me.Name = "ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS"
        Me.Size = New System.Drawing.Size(280, 220)
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdJoystick_Oben, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdJoystick_Links, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdJoystick_Rechts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdJoystick_Unten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
