<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlTachymeterSpezialmenü_ALRINOR_TPS_1200
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlTachymeterSpezialmenü_ALRINOR_TPS_1200))
    Me.DetailView1 = New DetailView_MideVo()
    Me.Item1 = New Renvaren.Controls.DetailView.Item()
    Me.HeaderATR1 = New ItemTextBox_MideVo()
    Me.HeaderATR2 = New Renvaren.Controls.DetailView.Item()
    Me.cmdATR = New ItemLink_MideVo()
    Me.Item3 = New Renvaren.Controls.DetailView.Item()
    Me.HeaderTracklight1 = New ItemTextBox_MideVo()
    Me.HeaderTracklight2 = New Renvaren.Controls.DetailView.Item()
    Me.cmdTracklight = New ItemLink_MideVo()
    Me.Item2 = New Renvaren.Controls.DetailView.Item()
    Me.HeaderLaserpointer1 = New ItemTextBox_MideVo()
    Me.HeaderLaserpointer2 = New Renvaren.Controls.DetailView.Item()
    Me.cmdLaserpointer = New ItemLink_MideVo()
    Me.ItemPageBreak_MideVo1 = New ItemPageBreak_MideVo()
    Me.ItemPageBreak_MideVo2 = New ItemPageBreak_MideVo()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.cmdSchließen = New MideVo_Controls.ImageButton_MideVo()
    Me.lbStatus = New System.Windows.Forms.Label()
    Me.CtrlLibelle1 = New GEO_mobile.ctrlLibelle_mit_Werten()
    CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout
    '
    'DetailView1
    '
    Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = true
    Me.DetailView1.DisabledForeColor = System.Drawing.Color.Gray
    Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Top
    Me.DetailView1.EnableDesignTimeCustomItems = true
    Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.White, Renvaren.Controls.DetailView.FillDirection.Horizontal)
    Me.DetailView1.GradientColor_erzwingen = false
    Me.DetailView1.Items.Add(Me.Item1)
    Me.DetailView1.Items.Add(Me.HeaderATR1)
    Me.DetailView1.Items.Add(Me.HeaderATR2)
    Me.DetailView1.Items.Add(Me.cmdATR)
    Me.DetailView1.Items.Add(Me.Item3)
    Me.DetailView1.Items.Add(Me.HeaderTracklight1)
    Me.DetailView1.Items.Add(Me.HeaderTracklight2)
    Me.DetailView1.Items.Add(Me.cmdTracklight)
    Me.DetailView1.Items.Add(Me.Item2)
    Me.DetailView1.Items.Add(Me.HeaderLaserpointer1)
    Me.DetailView1.Items.Add(Me.HeaderLaserpointer2)
    Me.DetailView1.Items.Add(Me.cmdLaserpointer)
    Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo1)
    Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo2)
    Me.DetailView1.Location = New System.Drawing.Point(0, 0)
    Me.DetailView1.Name = "DetailView1"
    Me.DetailView1.PagerHeight = 28
    Me.DetailView1.PagesNoPrefix = false
    Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.Flat
    Me.DetailView1.ScrollbarWidth = 0
    Me.DetailView1.SeparatorWidth = 0
    Me.DetailView1.Size = New System.Drawing.Size(290, 164)
    Me.DetailView1.TabIndex = 2
    Me.DetailView1.TabStop = false
    Me.DetailView1.UseGradient = true
    '
    'Item1
    '
    Me.Item1.Enabled = false
    Me.Item1.Height = 28
    Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item1.Name = "Item1"
    '
    'HeaderATR1
    '
    Me.HeaderATR1.Beschreibung_OnScreen_Tastatur = ""
    Me.HeaderATR1.Height = 24
    Me.HeaderATR1.ist_PNR_Feld = false
    Me.HeaderATR1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderATR1.ItemWidth = 130
    Me.HeaderATR1.Label = "&ATR automatisch:"
    Me.HeaderATR1.LabelDrawShortcuts = true
    Me.HeaderATR1.LabelFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.HeaderATR1.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.HeaderATR1.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.HeaderATR1.LabelWidth = 130
    Me.HeaderATR1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.HeaderATR1.Name = "HeaderATR1"
    '
    'HeaderATR2
    '
    Me.HeaderATR2.Height = 24
    Me.HeaderATR2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderATR2.ItemWidth = 60
    Me.HeaderATR2.LabelFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.HeaderATR2.LabelWidth = 5
    Me.HeaderATR2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.HeaderATR2.Name = "HeaderATR2"
    Me.HeaderATR2.NewLine = false
    Me.HeaderATR2.Text = "AUS"
    Me.HeaderATR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.HeaderATR2.TextBackColor = System.Drawing.Color.Red
    Me.HeaderATR2.TextFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.HeaderATR2.TextForeColor = System.Drawing.Color.Yellow
    '
    'cmdATR
    '
    Me.cmdATR.ButtonLike = true
    Me.cmdATR.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdATR.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdATR.Height = 24
    Me.cmdATR.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.cmdATR.ItemWidth = 100
    Me.cmdATR.Label = "-"
    Me.cmdATR.LabelDrawShortcuts = true
    Me.cmdATR.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmdATR.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.cmdATR.LabelWidth = 0
    Me.cmdATR.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmdATR.Name = "cmdATR"
    Me.cmdATR.NewLine = false
    Me.cmdATR.Text = "einschalten"
    Me.cmdATR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.cmdATR.TextDrawShortcuts = true
    Me.cmdATR.TextFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.cmdATR.TextShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmdATR.TextShortcutForeColor = System.Drawing.Color.Red
    '
    'Item3
    '
    Me.Item3.Enabled = false
    Me.Item3.Height = 12
    Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item3.Name = "Item3"
    '
    'HeaderTracklight1
    '
    Me.HeaderTracklight1.Beschreibung_OnScreen_Tastatur = ""
    Me.HeaderTracklight1.Height = 24
    Me.HeaderTracklight1.ist_PNR_Feld = false
    Me.HeaderTracklight1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderTracklight1.ItemWidth = 130
    Me.HeaderTracklight1.Label = "&Tracklight:"
    Me.HeaderTracklight1.LabelDrawShortcuts = true
    Me.HeaderTracklight1.LabelFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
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
    Me.HeaderTracklight2.LabelFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.HeaderTracklight2.LabelWidth = 5
    Me.HeaderTracklight2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.HeaderTracklight2.Name = "HeaderTracklight2"
    Me.HeaderTracklight2.NewLine = false
    Me.HeaderTracklight2.Text = "AUS"
    Me.HeaderTracklight2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.HeaderTracklight2.TextBackColor = System.Drawing.Color.Red
    Me.HeaderTracklight2.TextFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.HeaderTracklight2.TextForeColor = System.Drawing.Color.Yellow
    '
    'cmdTracklight
    '
    Me.cmdTracklight.ButtonLike = true
    Me.cmdTracklight.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdTracklight.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdTracklight.Height = 24
    Me.cmdTracklight.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.cmdTracklight.ItemWidth = 100
    Me.cmdTracklight.Label = "-"
    Me.cmdTracklight.LabelDrawShortcuts = true
    Me.cmdTracklight.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmdTracklight.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.cmdTracklight.LabelWidth = 0
    Me.cmdTracklight.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmdTracklight.Name = "cmdTracklight"
    Me.cmdTracklight.NewLine = false
    Me.cmdTracklight.Text = "einschalten"
    Me.cmdTracklight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.cmdTracklight.TextDrawShortcuts = true
    Me.cmdTracklight.TextFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.cmdTracklight.TextShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmdTracklight.TextShortcutForeColor = System.Drawing.Color.Red
    '
    'Item2
    '
    Me.Item2.Enabled = false
    Me.Item2.Height = 12
    Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.Item2.Name = "Item2"
    '
    'HeaderLaserpointer1
    '
    Me.HeaderLaserpointer1.Beschreibung_OnScreen_Tastatur = ""
    Me.HeaderLaserpointer1.Height = 24
    Me.HeaderLaserpointer1.ist_PNR_Feld = false
    Me.HeaderLaserpointer1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderLaserpointer1.ItemWidth = 130
    Me.HeaderLaserpointer1.Label = "&Laserpointer:"
    Me.HeaderLaserpointer1.LabelDrawShortcuts = true
    Me.HeaderLaserpointer1.LabelFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.HeaderLaserpointer1.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.HeaderLaserpointer1.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.HeaderLaserpointer1.LabelWidth = 130
    Me.HeaderLaserpointer1.Name = "HeaderLaserpointer1"
    '
    'HeaderLaserpointer2
    '
    Me.HeaderLaserpointer2.Height = 24
    Me.HeaderLaserpointer2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.HeaderLaserpointer2.ItemWidth = 60
    Me.HeaderLaserpointer2.LabelFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.HeaderLaserpointer2.LabelWidth = 5
    Me.HeaderLaserpointer2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.HeaderLaserpointer2.Name = "HeaderLaserpointer2"
    Me.HeaderLaserpointer2.NewLine = false
    Me.HeaderLaserpointer2.Text = "AUS"
    Me.HeaderLaserpointer2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.HeaderLaserpointer2.TextBackColor = System.Drawing.Color.Red
    Me.HeaderLaserpointer2.TextFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.HeaderLaserpointer2.TextForeColor = System.Drawing.Color.Yellow
    Me.HeaderLaserpointer2.Visible = false
    '
    'cmdLaserpointer
    '
    Me.cmdLaserpointer.ButtonLike = true
    Me.cmdLaserpointer.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdLaserpointer.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
    Me.cmdLaserpointer.Height = 24
    Me.cmdLaserpointer.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
    Me.cmdLaserpointer.ItemWidth = 100
    Me.cmdLaserpointer.Label = "-"
    Me.cmdLaserpointer.LabelDrawShortcuts = true
    Me.cmdLaserpointer.LabelShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmdLaserpointer.LabelShortcutForeColor = System.Drawing.Color.Red
    Me.cmdLaserpointer.LabelWidth = 0
    Me.cmdLaserpointer.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
    Me.cmdLaserpointer.Name = "cmdLaserpointer"
    Me.cmdLaserpointer.NewLine = false
    Me.cmdLaserpointer.Text = "ein / aus"
    Me.cmdLaserpointer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.cmdLaserpointer.TextDrawShortcuts = true
    Me.cmdLaserpointer.TextFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.cmdLaserpointer.TextShortcutBackColor = System.Drawing.Color.Transparent
    Me.cmdLaserpointer.TextShortcutForeColor = System.Drawing.Color.Red
    '
    'ItemPageBreak_MideVo1
    '
    Me.ItemPageBreak_MideVo1.Name = "ItemPageBreak_MideVo1"
    Me.ItemPageBreak_MideVo1.Text = "     Status      "
    Me.ItemPageBreak_MideVo1.TextFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Regular)
    '
    'ItemPageBreak_MideVo2
    '
    Me.ItemPageBreak_MideVo2.Name = "ItemPageBreak_MideVo2"
    Me.ItemPageBreak_MideVo2.Text = "     Libelle     "
    Me.ItemPageBreak_MideVo2.TextFont = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Regular)
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234,Byte),Integer), CType(CType(186,Byte),Integer), CType(CType(139,Byte),Integer))
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.Label1.ForeColor = System.Drawing.Color.Black
    Me.Label1.Location = New System.Drawing.Point(0, 0)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(290, 18)
    Me.Label1.Text = "Tachymetermenü"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'cmdSchließen
    '
    Me.cmdSchließen.BackColor = System.Drawing.Color.Silver
    Me.cmdSchließen.BorderColor = System.Drawing.Color.Black
    Me.cmdSchließen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
    Me.cmdSchließen.FocusedBackColor = System.Drawing.Color.Orange
    Me.cmdSchließen.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular)
    Me.cmdSchließen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdSchließen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
    Me.cmdSchließen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
    Me.cmdSchließen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
    Me.cmdSchließen.ImageDefault = CType(resources.GetObject("cmdSchließen.ImageDefault"),System.Drawing.Image)
    Me.cmdSchließen.ImageVgaDefault = CType(resources.GetObject("cmdSchließen.ImageVgaDefault"),System.Drawing.Image)
    Me.cmdSchließen.Location = New System.Drawing.Point(265, 0)
    Me.cmdSchließen.MaxStretchImageSize = New System.Drawing.Size(18, 18)
    Me.cmdSchließen.Name = "cmdSchließen"
    Me.cmdSchließen.Rechtsklick_möglich = false
    Me.cmdSchließen.Size = New System.Drawing.Size(25, 18)
    Me.cmdSchließen.TabIndex = 10
    Me.cmdSchließen.TabStop = false
    Me.cmdSchließen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
    '
    'lbStatus
    '
    Me.lbStatus.BackColor = System.Drawing.Color.DarkGray
    Me.lbStatus.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.lbStatus.Font = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Bold)
    Me.lbStatus.ForeColor = System.Drawing.Color.Black
    Me.lbStatus.Location = New System.Drawing.Point(0, 162)
    Me.lbStatus.Name = "lbStatus"
    Me.lbStatus.Size = New System.Drawing.Size(290, 18)
    Me.lbStatus.Text = "Bereit"
    '
    'CtrlLibelle1
    '
    Me.CtrlLibelle1.Location = New System.Drawing.Point(3, 21)
    Me.CtrlLibelle1.Name = "CtrlLibelle1"
    Me.CtrlLibelle1.Size = New System.Drawing.Size(150, 15)
    Me.CtrlLibelle1.TabIndex = 12
    Me.CtrlLibelle1.Visible = false
    '
    'ctrlTachymeterSpezialmenü_ALRINOR_TPS_1200
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.Controls.Add(Me.CtrlLibelle1)
    Me.Controls.Add(Me.lbStatus)
    Me.Controls.Add(Me.cmdSchließen)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.DetailView1)
    Me.Name = "ctrlTachymeterSpezialmenü_ALRINOR_TPS_1200"
    Me.Size = New System.Drawing.Size(290, 180)
    CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).EndInit
    Me.ResumeLayout(false)

End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderATR2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdSchließen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdATR As ItemLink_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderLaserpointer1 As ItemTextBox_MideVo
    Friend WithEvents HeaderATR1 As ItemTextBox_MideVo
    Friend WithEvents HeaderTracklight1 As ItemTextBox_MideVo
    Friend WithEvents HeaderTracklight2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdTracklight As ItemLink_MideVo
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderLaserpointer2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdLaserpointer As ItemLink_MideVo
    Friend WithEvents lbStatus As System.Windows.Forms.Label
    Friend WithEvents ItemPageBreak_MideVo1 As ItemPageBreak_MideVo
    Friend WithEvents ItemPageBreak_MideVo2 As ItemPageBreak_MideVo
    Friend WithEvents CtrlLibelle1 As ctrlLibelle_mit_Werten

End Class
