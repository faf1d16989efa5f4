<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlTelemetrieTachymeterMenü_TOPCON_PS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlTelemetrieTachymeterMenü_TOPCON_PS))
        Dim Margins1 As Renvaren.Controls.ProgressBar.MarginPadding = New Renvaren.Controls.ProgressBar.MarginPadding(0, 0, 0, 0)
        Me.DetailView1 = New DetailView_MideVo
        Me.Item1 = New Renvaren.Controls.DetailView.Item
        Me.cmbPrisma = New ItemCombobox_MideVo
        Me.ItemPrismaAdd = New Renvaren.Controls.DetailView.Item
        Me.Item8 = New Renvaren.Controls.DetailView.Item
        Me.ItemRichtung = New Renvaren.Controls.DetailView.Item
        Me.ItemZenit = New Renvaren.Controls.DetailView.Item
        Me.Item11 = New Renvaren.Controls.DetailView.Item
        Me.HeaderLockstatus1 = New Renvaren.Controls.DetailView.Item
        Me.HeaderLockstatus2 = New Renvaren.Controls.DetailView.Item
        Me.cmdLockStatus = New ItemLink_MideVo
        Me.Item3 = New Renvaren.Controls.DetailView.Item
        Me.HeaderAutoLock1 = New Renvaren.Controls.DetailView.Item
        Me.HeaderAutoLock2 = New Renvaren.Controls.DetailView.Item
        Me.cmdAutoLock = New ItemLink_MideVo
        Me.Item6 = New Renvaren.Controls.DetailView.Item
        Me.HeaderATR1 = New Renvaren.Controls.DetailView.Item
        Me.HeaderATR2 = New Renvaren.Controls.DetailView.Item
        Me.cmdATR = New ItemLink_MideVo
        Me.Item2 = New Renvaren.Controls.DetailView.Item
        Me.HeaderTracklight1 = New Renvaren.Controls.DetailView.Item
        Me.HeaderTracklight2 = New Renvaren.Controls.DetailView.Item
        Me.cmdTracklight = New ItemLink_MideVo
        Me.Item5 = New Renvaren.Controls.DetailView.Item
        Me.HeaderLaserpointer1 = New Renvaren.Controls.DetailView.Item
        Me.HeaderLaserpointer2 = New Renvaren.Controls.DetailView.Item
        Me.cmdLaserpointer = New ItemLink_MideVo
        Me.Item7 = New Renvaren.Controls.DetailView.Item
        Me.HeaderPowersearch = New Renvaren.Controls.DetailView.Item
        Me.Item10 = New Renvaren.Controls.DetailView.Item
        Me.cmdPowersearch_R = New ItemLink_MideVo
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSchließen = New MideVo_Controls.ImageButton_MideVo
        Me.lbStatus = New System.Windows.Forms.Label
        Me.pbBatterie = New Renvaren.Controls.ProgressBar.ProgressBar
        Me.tmrWinkel = New System.Windows.Forms.Timer
        Me.cmdLageWechseln = New ItemLink_MideVo
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.DetailView1.Items.Add(Me.cmbPrisma)
        Me.DetailView1.Items.Add(Me.ItemPrismaAdd)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.ItemRichtung)
        Me.DetailView1.Items.Add(Me.cmdLageWechseln)
        Me.DetailView1.Items.Add(Me.ItemZenit)
        Me.DetailView1.Items.Add(Me.Item11)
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
        Me.DetailView1.Items.Add(Me.Item10)
        Me.DetailView1.Items.Add(Me.cmdPowersearch_R)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagesNoPrefix = False
        Me.DetailView1.PagingStyle = CType(1, Renvaren.Controls.DetailView.RenvarenPageStyle)
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.SeparatorWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(280, 210)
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
        'cmbPrisma
        '
        Me.cmbPrisma.DropDownStyle = CType(1, Renvaren.Controls.DetailView.RenvarenComboBoxStyle)
        Me.cmbPrisma.Height = 20
        Me.cmbPrisma.ItemBorder = CType(2, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmbPrisma.Label = "&Prisma:"
        Me.cmbPrisma.LabelDrawShortcuts = True
        Me.cmbPrisma.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmbPrisma.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbPrisma.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbPrisma.LabelWidth = 60
        Me.cmbPrisma.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.cmbPrisma.Name = "cmbPrisma"
        Me.cmbPrisma.SelectedIndex = 0
        Me.cmbPrisma.StringData = New String() {"Standard"}
        Me.cmbPrisma.Text = "Standard"
        Me.cmbPrisma.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPrismaAdd
        '
        Me.ItemPrismaAdd.Height = 20
        Me.ItemPrismaAdd.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.ItemPrismaAdd.LabelWidth = 60
        Me.ItemPrismaAdd.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.ItemPrismaAdd.Name = "ItemPrismaAdd"
        Me.ItemPrismaAdd.Text = "0.000m"
        Me.ItemPrismaAdd.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 2
        Me.Item8.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item8.Name = "Item8"
        '
        'ItemRichtung
        '
        Me.ItemRichtung.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.ItemRichtung.ItemWidth = 152
        Me.ItemRichtung.Label = "Hz:"
        Me.ItemRichtung.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemRichtung.LabelWidth = 25
        Me.ItemRichtung.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.ItemRichtung.Name = "ItemRichtung"
        Me.ItemRichtung.Text = "-"
        '
        'ItemZenit
        '
        Me.ItemZenit.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.ItemZenit.ItemWidth = 152
        Me.ItemZenit.Label = "V:"
        Me.ItemZenit.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemZenit.LabelWidth = 25
        Me.ItemZenit.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.ItemZenit.Name = "ItemZenit"
        Me.ItemZenit.Text = "-"
        '
        'Item11
        '
        Me.Item11.Enabled = False
        Me.Item11.Height = 6
        Me.Item11.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item11.Name = "Item11"
        '
        'HeaderLockstatus1
        '
        Me.HeaderLockstatus1.Enabled = False
        Me.HeaderLockstatus1.Height = 20
        Me.HeaderLockstatus1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderLockstatus1.ItemWidth = 92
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
        Me.cmdLockStatus.Label = "-"
        Me.cmdLockStatus.LabelDrawShortcuts = True
        Me.cmdLockStatus.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLockStatus.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdLockStatus.LabelWidth = 0
        Me.cmdLockStatus.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.cmdLockStatus.Name = "cmdLockStatus"
        Me.cmdLockStatus.NewLine = False
        Me.cmdLockStatus.Rechtsklick_möglich = False
        Me.cmdLockStatus.Text = "&Prisma suchen"
        Me.cmdLockStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdLockStatus.TextDrawShortcuts = True
        Me.cmdLockStatus.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdLockStatus.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLockStatus.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 10
        Me.Item3.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item3.Name = "Item3"
        '
        'HeaderAutoLock1
        '
        Me.HeaderAutoLock1.Enabled = False
        Me.HeaderAutoLock1.Height = 20
        Me.HeaderAutoLock1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderAutoLock1.ItemWidth = 92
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
        Me.Item6.Height = 10
        Me.Item6.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item6.Name = "Item6"
        '
        'HeaderATR1
        '
        Me.HeaderATR1.Enabled = False
        Me.HeaderATR1.Height = 20
        Me.HeaderATR1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderATR1.ItemWidth = 92
        Me.HeaderATR1.Label = "ATR autom.:"
        Me.HeaderATR1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderATR1.LabelWidth = 100
        Me.HeaderATR1.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.HeaderATR1.Name = "HeaderATR1"
        Me.HeaderATR1.Visible = False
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
        Me.HeaderATR2.Visible = False
        '
        'cmdATR
        '
        Me.cmdATR.ButtonLike = True
        Me.cmdATR.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdATR.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdATR.Height = 20
        Me.cmdATR.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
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
        Me.cmdATR.Visible = False
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 7
        Me.Item2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item2.Name = "Item2"
        Me.Item2.Visible = False
        '
        'HeaderTracklight1
        '
        Me.HeaderTracklight1.Enabled = False
        Me.HeaderTracklight1.Height = 20
        Me.HeaderTracklight1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderTracklight1.ItemWidth = 92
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
        Me.Item5.Height = 5
        Me.Item5.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item5.Name = "Item5"
        Me.Item5.Visible = False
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
        Me.HeaderLaserpointer1.Visible = False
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
        Me.HeaderLaserpointer2.Visible = False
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
        Me.cmdLaserpointer.Visible = False
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 10
        Me.Item7.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item7.Name = "Item7"
        '
        'HeaderPowersearch
        '
        Me.HeaderPowersearch.Enabled = False
        Me.HeaderPowersearch.Height = 20
        Me.HeaderPowersearch.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderPowersearch.ItemWidth = 100
        Me.HeaderPowersearch.Label = "Prismensuche:"
        Me.HeaderPowersearch.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderPowersearch.LabelWidth = 100
        Me.HeaderPowersearch.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.HeaderPowersearch.Name = "HeaderPowersearch"
        Me.HeaderPowersearch.Visible = False
        '
        'Item10
        '
        Me.Item10.Enabled = False
        Me.Item10.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item10.ItemWidth = 60
        Me.Item10.Name = "Item10"
        Me.Item10.NewLine = False
        Me.Item10.Visible = False
        '
        'cmdPowersearch_R
        '
        Me.cmdPowersearch_R.ButtonLike = True
        Me.cmdPowersearch_R.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPowersearch_R.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPowersearch_R.Height = 20
        Me.cmdPowersearch_R.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdPowersearch_R.Label = "-"
        Me.cmdPowersearch_R.LabelDrawShortcuts = True
        Me.cmdPowersearch_R.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPowersearch_R.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdPowersearch_R.LabelWidth = 0
        Me.cmdPowersearch_R.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.cmdPowersearch_R.Name = "cmdPowersearch_R"
        Me.cmdPowersearch_R.NewLine = False
        Me.cmdPowersearch_R.Rechtsklick_möglich = False
        Me.cmdPowersearch_R.Text = "sta&rten"
        Me.cmdPowersearch_R.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPowersearch_R.TextDrawShortcuts = True
        Me.cmdPowersearch_R.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPowersearch_R.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPowersearch_R.TextShortcutForeColor = System.Drawing.Color.Red
        Me.cmdPowersearch_R.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 18)
        Me.Label1.Text = "TOPCON PS"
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
        Me.lbStatus.Location = New System.Drawing.Point(0, 196)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(280, 14)
        Me.lbStatus.Text = "Bereit"
        '
        'pbBatterie
        '
        Me.pbBatterie.BackgroundColor = System.Drawing.Color.Black
        Me.pbBatterie.BarBlockWidth = 8
        Me.pbBatterie.BarColor = System.Drawing.Color.Green
        Me.pbBatterie.BarGradientColor = New Renvaren.Controls.ProgressBar.GradientColor(System.Drawing.Color.GreenYellow, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DarkGreen, 50, 50, CType(1, Renvaren.Controls.ProgressBar.FillDirection))
        Me.pbBatterie.BarMargins = Margins1
        Me.pbBatterie.BarStyle = CType(0, Renvaren.Controls.ProgressBar.ProgressBarBarStyle)
        Me.pbBatterie.ForeColor = System.Drawing.Color.White
        Me.pbBatterie.Location = New System.Drawing.Point(237, 196)
        Me.pbBatterie.Name = "pbBatterie"
        Me.pbBatterie.Size = New System.Drawing.Size(40, 14)
        Me.pbBatterie.TabIndex = 21
        Me.pbBatterie.Text = "0%"
        Me.pbBatterie.Visible = False
        '
        'tmrWinkel
        '
        Me.tmrWinkel.Interval = 200
        '
        'cmdLageWechseln
        '
        Me.cmdLageWechseln.ButtonLike = True
        Me.cmdLageWechseln.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdLageWechseln.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdLageWechseln.Height = 20
        Me.cmdLageWechseln.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdLageWechseln.LabelDrawShortcuts = True
        Me.cmdLageWechseln.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLageWechseln.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdLageWechseln.LabelWidth = 0
        Me.cmdLageWechseln.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.cmdLageWechseln.Name = "cmdLageWechseln"
        Me.cmdLageWechseln.NewLine = False
        Me.cmdLageWechseln.Rechtsklick_möglich = False
        Me.cmdLageWechseln.Text = "&Lage wechseln"
        Me.cmdLageWechseln.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdLageWechseln.TextDrawShortcuts = True
        Me.cmdLageWechseln.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdLageWechseln.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdLageWechseln.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'ctrlTelemetrieTachymeterMenü_TOPCON_PS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pbBatterie)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.cmdSchließen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlTelemetrieTachymeterMenü_TOPCON_PS"
        Me.Size = New System.Drawing.Size(280, 210)
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderLockstatus2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdSchließen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdLockStatus As ItemLink_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderPowersearch As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPowersearch_R As ItemLink_MideVo
    Friend WithEvents lbStatus As System.Windows.Forms.Label
    Friend WithEvents HeaderLockstatus1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderTracklight1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderTracklight2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdTracklight As ItemLink_MideVo
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderATR1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderATR2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdATR As ItemLink_MideVo
    Friend WithEvents HeaderLaserpointer1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderLaserpointer2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdLaserpointer As ItemLink_MideVo
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAutoLock1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAutoLock2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAutoLock As ItemLink_MideVo
    Friend WithEvents pbBatterie As Renvaren.Controls.ProgressBar.ProgressBar
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbPrisma As ItemCombobox_MideVo
    Friend WithEvents ItemPrismaAdd As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemRichtung As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemZenit As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item11 As Renvaren.Controls.DetailView.Item
    Friend WithEvents tmrWinkel As System.Windows.Forms.Timer
    Friend WithEvents cmdLageWechseln As ItemLink_MideVo

End Class
