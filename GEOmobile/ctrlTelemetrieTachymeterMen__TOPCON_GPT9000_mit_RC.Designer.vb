<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlTelemetrieTachymeterMenü_TOPCON_GPT9000_mit_RC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlTelemetrieTachymeterMenü_TOPCON_GPT9000_mit_RC))
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderAutoLogin1 = New ItemTextBox_MideVo()
        Me.HeaderAutoLogin2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdAutoLogin = New ItemLink_MideVo()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderTracklight1 = New ItemTextBox_MideVo()
        Me.HeaderTracklight2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdTracklight = New ItemLink_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLagenwechsel1 = New ItemTextBox_MideVo()
        Me.HeaderLagenwechsel2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdLagenwechsel = New ItemLink_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.txtADD = New ItemNumeric_MideVo()
        Me.cmdADD = New ItemLink_MideVo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSchließen = New MideVo_Controls.ImageButton_MideVo()
        Me.lbStatus = New System.Windows.Forms.Label()
        Me.pbBatterie = New Renvaren.Controls.ProgressBar.ProgressBar()
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.DetailView1.Items.Add(Me.HeaderAutoLogin1)
        Me.DetailView1.Items.Add(Me.HeaderAutoLogin2)
        Me.DetailView1.Items.Add(Me.cmdAutoLogin)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.HeaderTracklight1)
        Me.DetailView1.Items.Add(Me.HeaderTracklight2)
        Me.DetailView1.Items.Add(Me.cmdTracklight)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.HeaderLagenwechsel1)
        Me.DetailView1.Items.Add(Me.HeaderLagenwechsel2)
        Me.DetailView1.Items.Add(Me.cmdLagenwechsel)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.txtADD)
        Me.DetailView1.Items.Add(Me.cmdADD)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagesNoPrefix = False
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.ButtonBar
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.SeparatorWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(290, 164)
        Me.DetailView1.TabIndex = 2
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 28
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'HeaderAutoLogin1
        '
        Me.HeaderAutoLogin1.Beschreibung_OnScreen_Tastatur = ""
        Me.HeaderAutoLogin1.Height = 24
        Me.HeaderAutoLogin1.ist_PNR_Feld = False
        Me.HeaderAutoLogin1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAutoLogin1.ItemWidth = 130
        Me.HeaderAutoLogin1.Label = "&auto. Einloggen:"
        Me.HeaderAutoLogin1.LabelDrawShortcuts = True
        Me.HeaderAutoLogin1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAutoLogin1.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.HeaderAutoLogin1.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.HeaderAutoLogin1.LabelWidth = 130
        Me.HeaderAutoLogin1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderAutoLogin1.Name = "HeaderAutoLogin1"
        '
        'HeaderAutoLogin2
        '
        Me.HeaderAutoLogin2.Height = 24
        Me.HeaderAutoLogin2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAutoLogin2.ItemWidth = 60
        Me.HeaderAutoLogin2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAutoLogin2.LabelWidth = 5
        Me.HeaderAutoLogin2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderAutoLogin2.Name = "HeaderAutoLogin2"
        Me.HeaderAutoLogin2.NewLine = False
        Me.HeaderAutoLogin2.Text = "AUS"
        Me.HeaderAutoLogin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderAutoLogin2.TextBackColor = System.Drawing.Color.Red
        Me.HeaderAutoLogin2.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAutoLogin2.TextForeColor = System.Drawing.Color.Yellow
        '
        'cmdAutoLogin
        '
        Me.cmdAutoLogin.ButtonLike = True
        Me.cmdAutoLogin.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdAutoLogin.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdAutoLogin.Height = 24
        Me.cmdAutoLogin.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdAutoLogin.ItemWidth = 100
        Me.cmdAutoLogin.Label = "-"
        Me.cmdAutoLogin.LabelDrawShortcuts = True
        Me.cmdAutoLogin.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdAutoLogin.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdAutoLogin.LabelWidth = 0
        Me.cmdAutoLogin.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdAutoLogin.Name = "cmdAutoLogin"
        Me.cmdAutoLogin.NewLine = False
        Me.cmdAutoLogin.Text = "einschalten"
        Me.cmdAutoLogin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdAutoLogin.TextDrawShortcuts = True
        Me.cmdAutoLogin.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAutoLogin.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdAutoLogin.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 8
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'HeaderTracklight1
        '
        Me.HeaderTracklight1.Beschreibung_OnScreen_Tastatur = ""
        Me.HeaderTracklight1.Height = 24
        Me.HeaderTracklight1.ist_PNR_Feld = False
        Me.HeaderTracklight1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTracklight1.ItemWidth = 130
        Me.HeaderTracklight1.Label = "&Tracklight:"
        Me.HeaderTracklight1.LabelDrawShortcuts = True
        Me.HeaderTracklight1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTracklight1.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.HeaderTracklight1.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.HeaderTracklight1.LabelWidth = 130
        Me.HeaderTracklight1.Name = "HeaderTracklight1"
        '
        'HeaderTracklight2
        '
        Me.HeaderTracklight2.Height = 24
        Me.HeaderTracklight2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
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
        Me.cmdTracklight.Height = 24
        Me.cmdTracklight.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdTracklight.ItemWidth = 100
        Me.cmdTracklight.Label = "-"
        Me.cmdTracklight.LabelDrawShortcuts = True
        Me.cmdTracklight.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdTracklight.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdTracklight.LabelWidth = 0
        Me.cmdTracklight.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdTracklight.Name = "cmdTracklight"
        Me.cmdTracklight.NewLine = False
        Me.cmdTracklight.Text = "einschalten"
        Me.cmdTracklight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdTracklight.TextDrawShortcuts = True
        Me.cmdTracklight.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdTracklight.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdTracklight.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 8
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'HeaderLagenwechsel1
        '
        Me.HeaderLagenwechsel1.Beschreibung_OnScreen_Tastatur = ""
        Me.HeaderLagenwechsel1.Height = 24
        Me.HeaderLagenwechsel1.ist_PNR_Feld = False
        Me.HeaderLagenwechsel1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderLagenwechsel1.ItemWidth = 130
        Me.HeaderLagenwechsel1.Label = "&Lagenwechsel:"
        Me.HeaderLagenwechsel1.LabelDrawShortcuts = True
        Me.HeaderLagenwechsel1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLagenwechsel1.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.HeaderLagenwechsel1.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.HeaderLagenwechsel1.LabelWidth = 130
        Me.HeaderLagenwechsel1.Name = "HeaderLagenwechsel1"
        '
        'HeaderLagenwechsel2
        '
        Me.HeaderLagenwechsel2.Height = 24
        Me.HeaderLagenwechsel2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderLagenwechsel2.ItemWidth = 60
        Me.HeaderLagenwechsel2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLagenwechsel2.LabelWidth = 5
        Me.HeaderLagenwechsel2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.HeaderLagenwechsel2.Name = "HeaderLagenwechsel2"
        Me.HeaderLagenwechsel2.NewLine = False
        Me.HeaderLagenwechsel2.Text = "I"
        Me.HeaderLagenwechsel2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderLagenwechsel2.TextBackColor = System.Drawing.Color.Red
        Me.HeaderLagenwechsel2.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLagenwechsel2.TextForeColor = System.Drawing.Color.Yellow
        '
        'cmdLagenwechsel
        '
        Me.cmdLagenwechsel.ButtonLike = True
        Me.cmdLagenwechsel.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdLagenwechsel.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdLagenwechsel.Height = 24
        Me.cmdLagenwechsel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdLagenwechsel.ItemWidth = 100
        Me.cmdLagenwechsel.Label = "-"
        Me.cmdLagenwechsel.LabelDrawShortcuts = True
        Me.cmdLagenwechsel.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLagenwechsel.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdLagenwechsel.LabelWidth = 0
        Me.cmdLagenwechsel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdLagenwechsel.Name = "cmdLagenwechsel"
        Me.cmdLagenwechsel.NewLine = False
        Me.cmdLagenwechsel.Text = "wechseln"
        Me.cmdLagenwechsel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdLagenwechsel.TextDrawShortcuts = True
        Me.cmdLagenwechsel.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdLagenwechsel.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLagenwechsel.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 8
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'txtADD
        '
        Me.txtADD.Beschreibung_OnScreen_Tastatur = "ADD:"
        Me.txtADD.Height = 24
        Me.txtADD.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtADD.ItemWidth = 190
        Me.txtADD.Label = "ADD:"
        Me.txtADD.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtADD.LabelDrawShortcuts = True
        Me.txtADD.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtADD.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtADD.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtADD.LabelWidth = 130
        Me.txtADD.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtADD.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtADD.Minimum = New Decimal(New Integer() {999, 0, 0, -2147483648})
        Me.txtADD.Name = "txtADD"
        Me.txtADD.NoneText = ""
        Me.txtADD.ShowArrows = False
        Me.txtADD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtADD.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.txtADD.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.AlignRight
        Me.txtADD.UpDownWidth = 0
        '
        'cmdADD
        '
        Me.cmdADD.ButtonLike = True
        Me.cmdADD.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdADD.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdADD.Height = 24
        Me.cmdADD.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdADD.ItemWidth = 100
        Me.cmdADD.LabelDrawShortcuts = True
        Me.cmdADD.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdADD.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdADD.LabelWidth = 0
        Me.cmdADD.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdADD.Name = "cmdADD"
        Me.cmdADD.NewLine = False
        Me.cmdADD.Text = "aktivieren"
        Me.cmdADD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdADD.TextDrawShortcuts = True
        Me.cmdADD.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdADD.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdADD.TextShortcutForeColor = System.Drawing.Color.White
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(290, 18)
        Me.Label1.Text = "TOPCON - Telemetrie"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdSchließen
        '
        Me.cmdSchließen.BackColor = System.Drawing.Color.Silver
        Me.cmdSchließen.BorderColor = System.Drawing.Color.Black
        Me.cmdSchließen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdSchließen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSchließen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSchließen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdSchließen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdSchließen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdSchließen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdSchließen.ImageDefault = CType(resources.GetObject("cmdSchließen.ImageDefault"), System.Drawing.Image)
        Me.cmdSchließen.ImageVgaDefault = CType(resources.GetObject("cmdSchließen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdSchließen.Location = New System.Drawing.Point(265, 0)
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
        Me.lbStatus.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbStatus.ForeColor = System.Drawing.Color.Black
        Me.lbStatus.Location = New System.Drawing.Point(0, 162)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(290, 18)
        Me.lbStatus.Text = "Bereit"
        '
        'pbBatterie
        '
        Me.pbBatterie.BackgroundColor = System.Drawing.Color.White
        Me.pbBatterie.BarColor = System.Drawing.Color.DarkOliveGreen
        Me.pbBatterie.BarStyle = Renvaren.Controls.ProgressBar.ProgressBarBarStyle.Normal
        Me.pbBatterie.Location = New System.Drawing.Point(237, 163)
        Me.pbBatterie.Maximum = 4
        Me.pbBatterie.Name = "pbBatterie"
        Me.pbBatterie.Size = New System.Drawing.Size(50, 16)
        Me.pbBatterie.TabIndex = 12
        Me.pbBatterie.Text = "100%"
        Me.pbBatterie.Value = 4
        Me.pbBatterie.Visible = False
        '
        'ctrlTelemetrieTachymeterMenü_TOPCON_GPT9000_mit_RC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pbBatterie)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.cmdSchließen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlTelemetrieTachymeterMenü_TOPCON_GPT9000_mit_RC"
        Me.Size = New System.Drawing.Size(290, 180)
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAutoLogin2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdSchließen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAutoLogin As ItemLink_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderLagenwechsel1 As ItemTextBox_MideVo
    Friend WithEvents HeaderAutoLogin1 As ItemTextBox_MideVo
    Friend WithEvents HeaderTracklight1 As ItemTextBox_MideVo
    Friend WithEvents HeaderTracklight2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdTracklight As ItemLink_MideVo
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderLagenwechsel2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdLagenwechsel As ItemLink_MideVo
    Friend WithEvents lbStatus As System.Windows.Forms.Label
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtADD As ItemNumeric_MideVo
    Friend WithEvents cmdADD As ItemLink_MideVo
    Friend WithEvents pbBatterie As Renvaren.Controls.ProgressBar.ProgressBar

End Class
