<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDreiecksberechnung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDreiecksberechnung))
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.cmbModus = New ItemCombobox_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.txtSeiteA = New ItemNumeric_MideVo()
        Me.txtWinkelA = New ItemNumeric_MideVo()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.txtSeiteB = New ItemNumeric_MideVo()
        Me.txtWinkelB = New ItemNumeric_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.txtSeiteC = New ItemNumeric_MideVo()
        Me.txtWinkelC = New ItemNumeric_MideVo()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.cmdOK = New ItemLink_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderP = New ItemTextBox_MideVo()
        Me.HeaderQ = New ItemTextBox_MideVo()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderH = New ItemTextBox_MideVo()
        Me.HeaderFläche = New ItemTextBox_MideVo()
        Me.ItemGrafik = New ItemPicture_MideVo()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.LightGray, Renvaren.Controls.DetailView.FillDirection.ToRight)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.cmbModus)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.txtSeiteA)
        Me.DetailView1.Items.Add(Me.txtWinkelA)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.txtSeiteB)
        Me.DetailView1.Items.Add(Me.txtWinkelB)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.txtSeiteC)
        Me.DetailView1.Items.Add(Me.txtWinkelC)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.cmdOK)
        Me.DetailView1.Items.Add(Me.Item7)
        Me.DetailView1.Items.Add(Me.HeaderP)
        Me.DetailView1.Items.Add(Me.HeaderQ)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.HeaderH)
        Me.DetailView1.Items.Add(Me.HeaderFläche)
        Me.DetailView1.Items.Add(Me.ItemGrafik)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.UseGradient = True
        '
        'HeaderTitel
        '
        Me.HeaderTitel.Enabled = False
        Me.HeaderTitel.Height = 0
        Me.HeaderTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel.Label = "Dreiecksberechnungen"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Office2007
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 4
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'cmbModus
        '
        Me.cmbModus.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbModus.Height = 19
        Me.cmbModus.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Underline
        Me.cmbModus.Label = "Modus:"
        Me.cmbModus.LabelDrawShortcuts = True
        Me.cmbModus.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbModus.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmbModus.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmbModus.LabelWidth = 60
        Me.cmbModus.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmbModus.Name = "cmbModus"
        Me.cmbModus.SelectedIndex = 0
        Me.cmbModus.StringData = New String() {"3 Seiten", "2 Seiten + eingeschlossener Winkel", "1 Seite + 2 anliegende Winkel", "2 Seiten + gegenüberliegender Winkel", "Pythagorasprobe"}
        Me.cmbModus.Text = "3 Seiten"
        Me.cmbModus.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 8
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'txtSeiteA
        '
        Me.txtSeiteA.AllowNoneValue = True
        Me.txtSeiteA.Beschreibung_OnScreen_Tastatur = "Seite a:"
        Me.txtSeiteA.DecimalPlaces = 3
        Me.txtSeiteA.DisplayFormat = "{0:0.000}"
        Me.txtSeiteA.Disto_unterstützt = True
        Me.txtSeiteA.Height = 19
        Me.txtSeiteA.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSeiteA.ItemWidth = 160
        Me.txtSeiteA.Label = "Seite a:"
        Me.txtSeiteA.LabelDrawShortcuts = True
        Me.txtSeiteA.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSeiteA.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.txtSeiteA.LabelShortcutForeColor = System.Drawing.Color.White
        Me.txtSeiteA.LabelWidth = 60
        Me.txtSeiteA.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtSeiteA.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtSeiteA.Name = "txtSeiteA"
        Me.txtSeiteA.NoneText = ""
        Me.txtSeiteA.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtSeiteA.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        '
        'txtWinkelA
        '
        Me.txtWinkelA.AllowNoneValue = True
        Me.txtWinkelA.Beschreibung_OnScreen_Tastatur = "Winkel a:"
        Me.txtWinkelA.DecimalPlaces = 4
        Me.txtWinkelA.DisplayFormat = "{0:0.0000}"
        Me.txtWinkelA.Disto_unterstützt = False
        Me.txtWinkelA.Height = 19
        Me.txtWinkelA.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWinkelA.Label = "Winkel a:"
        Me.txtWinkelA.LabelDrawShortcuts = True
        Me.txtWinkelA.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtWinkelA.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.txtWinkelA.LabelShortcutForeColor = System.Drawing.Color.White
        Me.txtWinkelA.LabelWidth = 60
        Me.txtWinkelA.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtWinkelA.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtWinkelA.Name = "txtWinkelA"
        Me.txtWinkelA.NewLine = False
        Me.txtWinkelA.NoneText = ""
        Me.txtWinkelA.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtWinkelA.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 4
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'txtSeiteB
        '
        Me.txtSeiteB.AllowNoneValue = True
        Me.txtSeiteB.Beschreibung_OnScreen_Tastatur = "Seite B:"
        Me.txtSeiteB.DecimalPlaces = 3
        Me.txtSeiteB.DisplayFormat = "{0:0.000}"
        Me.txtSeiteB.Disto_unterstützt = True
        Me.txtSeiteB.Height = 19
        Me.txtSeiteB.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSeiteB.ItemWidth = 160
        Me.txtSeiteB.Label = "Seite b:"
        Me.txtSeiteB.LabelDrawShortcuts = True
        Me.txtSeiteB.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSeiteB.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtSeiteB.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtSeiteB.LabelWidth = 60
        Me.txtSeiteB.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtSeiteB.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtSeiteB.Name = "txtSeiteB"
        Me.txtSeiteB.NoneText = ""
        Me.txtSeiteB.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtSeiteB.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        '
        'txtWinkelB
        '
        Me.txtWinkelB.AllowNoneValue = True
        Me.txtWinkelB.Beschreibung_OnScreen_Tastatur = "Winkel B:"
        Me.txtWinkelB.DecimalPlaces = 4
        Me.txtWinkelB.DisplayFormat = "{0:0.0000}"
        Me.txtWinkelB.Disto_unterstützt = False
        Me.txtWinkelB.Height = 19
        Me.txtWinkelB.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWinkelB.Label = "Winkel b:"
        Me.txtWinkelB.LabelDrawShortcuts = True
        Me.txtWinkelB.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtWinkelB.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.txtWinkelB.LabelShortcutForeColor = System.Drawing.Color.White
        Me.txtWinkelB.LabelWidth = 60
        Me.txtWinkelB.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtWinkelB.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtWinkelB.Name = "txtWinkelB"
        Me.txtWinkelB.NewLine = False
        Me.txtWinkelB.NoneText = ""
        Me.txtWinkelB.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtWinkelB.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 4
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'txtSeiteC
        '
        Me.txtSeiteC.AllowNoneValue = True
        Me.txtSeiteC.Beschreibung_OnScreen_Tastatur = "Seite C:"
        Me.txtSeiteC.DecimalPlaces = 3
        Me.txtSeiteC.DisplayFormat = "{0:0.000}"
        Me.txtSeiteC.Disto_unterstützt = True
        Me.txtSeiteC.Height = 19
        Me.txtSeiteC.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSeiteC.ItemWidth = 160
        Me.txtSeiteC.Label = "Seite c:"
        Me.txtSeiteC.LabelDrawShortcuts = True
        Me.txtSeiteC.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSeiteC.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.txtSeiteC.LabelShortcutForeColor = System.Drawing.Color.White
        Me.txtSeiteC.LabelWidth = 60
        Me.txtSeiteC.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtSeiteC.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtSeiteC.Name = "txtSeiteC"
        Me.txtSeiteC.NoneText = ""
        Me.txtSeiteC.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtSeiteC.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        '
        'txtWinkelC
        '
        Me.txtWinkelC.AllowNoneValue = True
        Me.txtWinkelC.Beschreibung_OnScreen_Tastatur = "Winkel C:"
        Me.txtWinkelC.DecimalPlaces = 4
        Me.txtWinkelC.DisplayFormat = "{0:0.0000}"
        Me.txtWinkelC.Disto_unterstützt = False
        Me.txtWinkelC.Height = 19
        Me.txtWinkelC.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWinkelC.Label = "Winkel c:"
        Me.txtWinkelC.LabelDrawShortcuts = True
        Me.txtWinkelC.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtWinkelC.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.txtWinkelC.LabelShortcutForeColor = System.Drawing.Color.White
        Me.txtWinkelC.LabelWidth = 60
        Me.txtWinkelC.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtWinkelC.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtWinkelC.Name = "txtWinkelC"
        Me.txtWinkelC.NewLine = False
        Me.txtWinkelC.NoneText = ""
        Me.txtWinkelC.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtWinkelC.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 12
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'cmdOK
        '
        Me.cmdOK.ButtonLike = True
        Me.cmdOK.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.ToRight)
        Me.cmdOK.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.ToRight)
        Me.cmdOK.Height = 21
        Me.cmdOK.Label = "-"
        Me.cmdOK.LabelDrawShortcuts = True
        Me.cmdOK.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdOK.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdOK.LabelWidth = 0
        Me.cmdOK.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Text = "Berechnen"
        Me.cmdOK.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdOK.TextDrawShortcuts = True
        Me.cmdOK.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdOK.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 8
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item7.Name = "Item7"
        '
        'HeaderP
        '
        Me.HeaderP.Beschreibung_OnScreen_Tastatur = ""
        Me.HeaderP.Disto_unterstützt = False
        Me.HeaderP.Height = 21
        Me.HeaderP.ist_PNR_Feld = False
        Me.HeaderP.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderP.Label = "p:"
        Me.HeaderP.LabelDrawShortcuts = True
        Me.HeaderP.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderP.LabelForeColor = System.Drawing.Color.Red
        Me.HeaderP.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.HeaderP.LabelShortcutForeColor = System.Drawing.Color.White
        Me.HeaderP.LabelWidth = 45
        Me.HeaderP.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderP.Name = "HeaderP"
        Me.HeaderP.PNR_AltNeu_Einfärbung = False
        Me.HeaderP.ReadOnly = True
        Me.HeaderP.Text = "12345678,123"
        Me.HeaderP.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderP.TextForeColor = System.Drawing.Color.Red
        '
        'HeaderQ
        '
        Me.HeaderQ.Beschreibung_OnScreen_Tastatur = ""
        Me.HeaderQ.Disto_unterstützt = False
        Me.HeaderQ.Height = 21
        Me.HeaderQ.ist_PNR_Feld = False
        Me.HeaderQ.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderQ.Label = "q:"
        Me.HeaderQ.LabelDrawShortcuts = True
        Me.HeaderQ.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderQ.LabelForeColor = System.Drawing.Color.Red
        Me.HeaderQ.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.HeaderQ.LabelShortcutForeColor = System.Drawing.Color.White
        Me.HeaderQ.LabelWidth = 45
        Me.HeaderQ.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderQ.Name = "HeaderQ"
        Me.HeaderQ.PNR_AltNeu_Einfärbung = False
        Me.HeaderQ.ReadOnly = True
        Me.HeaderQ.Text = "12345678,123"
        Me.HeaderQ.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderQ.TextForeColor = System.Drawing.Color.Red
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 2
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        Me.Item6.Visible = False
        '
        'HeaderH
        '
        Me.HeaderH.Beschreibung_OnScreen_Tastatur = ""
        Me.HeaderH.Disto_unterstützt = False
        Me.HeaderH.Height = 21
        Me.HeaderH.ist_PNR_Feld = False
        Me.HeaderH.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderH.Label = "h:"
        Me.HeaderH.LabelDrawShortcuts = True
        Me.HeaderH.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderH.LabelForeColor = System.Drawing.Color.Red
        Me.HeaderH.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.HeaderH.LabelShortcutForeColor = System.Drawing.Color.White
        Me.HeaderH.LabelWidth = 45
        Me.HeaderH.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderH.Name = "HeaderH"
        Me.HeaderH.PNR_AltNeu_Einfärbung = False
        Me.HeaderH.ReadOnly = True
        Me.HeaderH.Text = "12345678,123"
        Me.HeaderH.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderH.TextForeColor = System.Drawing.Color.Red
        '
        'HeaderFläche
        '
        Me.HeaderFläche.Beschreibung_OnScreen_Tastatur = ""
        Me.HeaderFläche.Disto_unterstützt = False
        Me.HeaderFläche.Height = 21
        Me.HeaderFläche.ist_PNR_Feld = False
        Me.HeaderFläche.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderFläche.Label = "Fläche:"
        Me.HeaderFläche.LabelDrawShortcuts = True
        Me.HeaderFläche.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderFläche.LabelForeColor = System.Drawing.Color.Red
        Me.HeaderFläche.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.HeaderFläche.LabelShortcutForeColor = System.Drawing.Color.White
        Me.HeaderFläche.LabelWidth = 45
        Me.HeaderFläche.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderFläche.Name = "HeaderFläche"
        Me.HeaderFläche.PNR_AltNeu_Einfärbung = False
        Me.HeaderFläche.ReadOnly = True
        Me.HeaderFläche.Text = "12345678,123 qm"
        Me.HeaderFläche.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderFläche.TextForeColor = System.Drawing.Color.Red
        '
        'ItemGrafik
        '
        Me.ItemGrafik.AutoTransparent = False
        Me.ItemGrafik.Enabled = False
        Me.ItemGrafik.freie_Positionierung = True
        Me.ItemGrafik.Height = 0
        Me.ItemGrafik.Image = CType(resources.GetObject("ItemGrafik.Image"), System.Drawing.Bitmap)
        Me.ItemGrafik.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemGrafik.ItemWidth = 0
        Me.ItemGrafik.Name = "ItemGrafik"
        Me.ItemGrafik.NewLine = False
        Me.ItemGrafik.Stretch_Image = True
        Me.ItemGrafik.XY_Position_auf_Detailview = New System.Drawing.Rectangle(160, 155, 160, 73)
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(256, 117)
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        '
        'frmDreiecksberechnung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDreiecksberechnung"
        Me.Text = "frmDreiecksberechnung"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbModus As ItemCombobox_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtSeiteA As ItemNumeric_MideVo
    Friend WithEvents txtWinkelA As ItemNumeric_MideVo
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtSeiteB As ItemNumeric_MideVo
    Friend WithEvents txtWinkelB As ItemNumeric_MideVo
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtSeiteC As ItemNumeric_MideVo
    Friend WithEvents txtWinkelC As ItemNumeric_MideVo
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderFläche As ItemTextBox_MideVo
    Friend WithEvents HeaderP As ItemTextBox_MideVo
    Friend WithEvents HeaderQ As ItemTextBox_MideVo
    Friend WithEvents HeaderH As ItemTextBox_MideVo
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdOK As ItemLink_MideVo
    Friend WithEvents ItemGrafik As ItemPicture_MideVo
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
