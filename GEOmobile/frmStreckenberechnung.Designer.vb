<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStreckenberechnung
    Inherits MideVo_Controls.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStreckenberechnung))
        Me.DetailView1 = New DetailView_MideVo
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item
        Me.ItemPicture_Speichern1 = New ItemPicture_MideVo
        Me.ItemPicture_Speichern2 = New ItemPicture_MideVo
        Me.Item4 = New Renvaren.Controls.DetailView.Item
        Me.cmdPNR_1 = New ItemLink_MideVo
        Me.txtPNR_1 = New ItemTextBox_MideVo
        Me.Item1_XY = New Renvaren.Controls.DetailView.Item
        Me.Header1Pkt_Y = New Renvaren.Controls.DetailView.Item
        Me.Header1Pkt_X = New Renvaren.Controls.DetailView.Item
        Me.Item1 = New Renvaren.Controls.DetailView.Item
        Me.cmdPNR_2 = New ItemLink_MideVo
        Me.txtPNR_2 = New ItemTextBox_MideVo
        Me.Item2_XY = New Renvaren.Controls.DetailView.Item
        Me.Header2Pkt_Y = New Renvaren.Controls.DetailView.Item
        Me.Header2Pkt_X = New Renvaren.Controls.DetailView.Item
        Me.Item3 = New Renvaren.Controls.DetailView.Item
        Me.lbStrecke = New Renvaren.Controls.DetailView.Item
        Me.txtStreckeGemessen = New ItemNumeric_MideVo
        Me.Item2 = New Renvaren.Controls.DetailView.Item
        Me.lbRichtung = New Renvaren.Controls.DetailView.Item
        Me.Item5 = New Renvaren.Controls.DetailView.Item
        Me.lbdSErl = New Renvaren.Controls.DetailView.Item
        Me.HeaderdSIst = New Renvaren.Controls.DetailView.Item
        Me.Item6 = New Renvaren.Controls.DetailView.Item
        Me.lbdH21 = New Renvaren.Controls.DetailView.Item
        Me.Item10 = New Renvaren.Controls.DetailView.Item
        Me.cmdOK = New ItemLink_MideVo
        Me.ImageListBT = New System.Windows.Forms.ImageList
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BackColor = System.Drawing.SystemColors.Window
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.LightGray, CType(0, Renvaren.Controls.DetailView.FillDirection))
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern1)
        Me.DetailView1.Items.Add(Me.ItemPicture_Speichern2)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.cmdPNR_1)
        Me.DetailView1.Items.Add(Me.txtPNR_1)
        Me.DetailView1.Items.Add(Me.Item1_XY)
        Me.DetailView1.Items.Add(Me.Header1Pkt_Y)
        Me.DetailView1.Items.Add(Me.Header1Pkt_X)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.cmdPNR_2)
        Me.DetailView1.Items.Add(Me.txtPNR_2)
        Me.DetailView1.Items.Add(Me.Item2_XY)
        Me.DetailView1.Items.Add(Me.Header2Pkt_Y)
        Me.DetailView1.Items.Add(Me.Header2Pkt_X)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.lbStrecke)
        Me.DetailView1.Items.Add(Me.txtStreckeGemessen)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.lbRichtung)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.lbdSErl)
        Me.DetailView1.Items.Add(Me.HeaderdSIst)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.lbdH21)
        Me.DetailView1.Items.Add(Me.Item10)
        Me.DetailView1.Items.Add(Me.cmdOK)
        Me.DetailView1.LabelWidth = 49
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.Tabs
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
        Me.HeaderTitel.Label = "Richtungswinkel & Strecke"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.HeaderTitel.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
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
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'cmdPNR_1
        '
        Me.cmdPNR_1.ButtonLike = True
        Me.cmdPNR_1.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPNR_1.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPNR_1.Height = 20
        Me.cmdPNR_1.ItemWidth = 68
        Me.cmdPNR_1.LabelDrawShortcuts = True
        Me.cmdPNR_1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cmdPNR_1.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_1.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdPNR_1.LabelWidth = 0
        Me.cmdPNR_1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmdPNR_1.Name = "cmdPNR_1"
        Me.cmdPNR_1.Rechtsklick_möglich = False
        Me.cmdPNR_1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Link
        Me.cmdPNR_1.Text = "A. Pkt"
        Me.cmdPNR_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPNR_1.TextDrawShortcuts = True
        Me.cmdPNR_1.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPNR_1.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_1.TextShortcutForeColor = System.Drawing.Color.White
        '
        'txtPNR_1
        '
        Me.txtPNR_1.Beschreibung_OnScreen_Tastatur = "PNR Anfangspunkt:"
        Me.txtPNR_1.Disto_unterstützt = Nothing
        Me.txtPNR_1.Height = 19
        Me.txtPNR_1.ist_PNR_Feld = True
        Me.txtPNR_1.ItemWidth = 145
        Me.txtPNR_1.Label = "-"
        Me.txtPNR_1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPNR_1.LabelDrawShortcuts = True
        Me.txtPNR_1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR_1.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_1.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_1.LabelWidth = 0
        Me.txtPNR_1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPNR_1.MaxLength = 18
        Me.txtPNR_1.Name = "txtPNR_1"
        Me.txtPNR_1.NewLine = False
        Me.txtPNR_1.PNR_AltNeu_Einfärbung = True
        Me.txtPNR_1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.[Single]
        Me.txtPNR_1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item1_XY
        '
        Me.Item1_XY.Enabled = False
        Me.Item1_XY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1_XY.ItemWidth = 0
        Me.Item1_XY.Name = "Item1_XY"
        Me.Item1_XY.NewLine = False
        Me.Item1_XY.Visible = False
        '
        'Header1Pkt_Y
        '
        Me.Header1Pkt_Y.Enabled = False
        Me.Header1Pkt_Y.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header1Pkt_Y.Label = "3409005"
        Me.Header1Pkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header1Pkt_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header1Pkt_Y.Name = "Header1Pkt_Y"
        Me.Header1Pkt_Y.NewLine = False
        '
        'Header1Pkt_X
        '
        Me.Header1Pkt_X.Enabled = False
        Me.Header1Pkt_X.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header1Pkt_X.Label = "5725548"
        Me.Header1Pkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header1Pkt_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header1Pkt_X.Name = "Header1Pkt_X"
        Me.Header1Pkt_X.NewLine = False
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 8
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'cmdPNR_2
        '
        Me.cmdPNR_2.ButtonLike = True
        Me.cmdPNR_2.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPNR_2.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdPNR_2.Height = 20
        Me.cmdPNR_2.ItemWidth = 68
        Me.cmdPNR_2.LabelDrawShortcuts = True
        Me.cmdPNR_2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cmdPNR_2.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_2.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdPNR_2.LabelWidth = 0
        Me.cmdPNR_2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmdPNR_2.Name = "cmdPNR_2"
        Me.cmdPNR_2.Rechtsklick_möglich = False
        Me.cmdPNR_2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Link
        Me.cmdPNR_2.Text = "E. Pkt"
        Me.cmdPNR_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPNR_2.TextDrawShortcuts = True
        Me.cmdPNR_2.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPNR_2.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_2.TextShortcutForeColor = System.Drawing.Color.White
        '
        'txtPNR_2
        '
        Me.txtPNR_2.Beschreibung_OnScreen_Tastatur = "PNR Endpunkt:"
        Me.txtPNR_2.Disto_unterstützt = Nothing
        Me.txtPNR_2.Height = 19
        Me.txtPNR_2.ist_PNR_Feld = True
        Me.txtPNR_2.ItemWidth = 145
        Me.txtPNR_2.Label = "-"
        Me.txtPNR_2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPNR_2.LabelDrawShortcuts = True
        Me.txtPNR_2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR_2.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_2.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_2.LabelWidth = 0
        Me.txtPNR_2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPNR_2.MaxLength = 18
        Me.txtPNR_2.Name = "txtPNR_2"
        Me.txtPNR_2.NewLine = False
        Me.txtPNR_2.PNR_AltNeu_Einfärbung = True
        Me.txtPNR_2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.[Single]
        Me.txtPNR_2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item2_XY
        '
        Me.Item2_XY.Enabled = False
        Me.Item2_XY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2_XY.ItemWidth = 0
        Me.Item2_XY.Name = "Item2_XY"
        Me.Item2_XY.NewLine = False
        Me.Item2_XY.Visible = False
        '
        'Header2Pkt_Y
        '
        Me.Header2Pkt_Y.Enabled = False
        Me.Header2Pkt_Y.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header2Pkt_Y.Label = "3409005"
        Me.Header2Pkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header2Pkt_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header2Pkt_Y.Name = "Header2Pkt_Y"
        Me.Header2Pkt_Y.NewLine = False
        '
        'Header2Pkt_X
        '
        Me.Header2Pkt_X.Enabled = False
        Me.Header2Pkt_X.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header2Pkt_X.Label = "5725548"
        Me.Header2Pkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header2Pkt_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.Header2Pkt_X.Name = "Header2Pkt_X"
        Me.Header2Pkt_X.NewLine = False
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 24
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'lbStrecke
        '
        Me.lbStrecke.Enabled = False
        Me.lbStrecke.Height = 20
        Me.lbStrecke.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.lbStrecke.Label = "Strecke:"
        Me.lbStrecke.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbStrecke.LabelWidth = 65
        Me.lbStrecke.Name = "lbStrecke"
        Me.lbStrecke.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtStreckeGemessen
        '
        Me.txtStreckeGemessen.Beschreibung_OnScreen_Tastatur = ""
        Me.txtStreckeGemessen.DecimalPlaces = 3
        Me.txtStreckeGemessen.Disto_unterstützt = True
        Me.txtStreckeGemessen.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtStreckeGemessen.ItemWidth = 165
        Me.txtStreckeGemessen.Label = "gemessen:"
        Me.txtStreckeGemessen.LabelDrawShortcuts = True
        Me.txtStreckeGemessen.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtStreckeGemessen.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtStreckeGemessen.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtStreckeGemessen.LabelWidth = 70
        Me.txtStreckeGemessen.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtStreckeGemessen.Name = "txtStreckeGemessen"
        Me.txtStreckeGemessen.NewLine = False
        Me.txtStreckeGemessen.NoneText = ""
        Me.txtStreckeGemessen.ShowArrows = False
        Me.txtStreckeGemessen.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.[Single]
        Me.txtStreckeGemessen.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtStreckeGemessen.UpDownWidth = 0
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 6
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'lbRichtung
        '
        Me.lbRichtung.Enabled = False
        Me.lbRichtung.Height = 20
        Me.lbRichtung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.lbRichtung.Label = "Richtung:"
        Me.lbRichtung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbRichtung.LabelWidth = 65
        Me.lbRichtung.Name = "lbRichtung"
        Me.lbRichtung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 4
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'lbdSErl
        '
        Me.lbdSErl.Enabled = False
        Me.lbdSErl.Height = 20
        Me.lbdSErl.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.lbdSErl.Label = "ΔSErl:"
        Me.lbdSErl.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbdSErl.LabelWidth = 65
        Me.lbdSErl.Name = "lbdSErl"
        Me.lbdSErl.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderdSIst
        '
        Me.HeaderdSIst.Height = 20
        Me.HeaderdSIst.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderdSIst.ItemWidth = 165
        Me.HeaderdSIst.Label = "ΔSIst:"
        Me.HeaderdSIst.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderdSIst.LabelWidth = 70
        Me.HeaderdSIst.Name = "HeaderdSIst"
        Me.HeaderdSIst.NewLine = False
        Me.HeaderdSIst.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 4
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        '
        'lbdH21
        '
        Me.lbdH21.Enabled = False
        Me.lbdH21.Height = 20
        Me.lbdH21.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.lbdH21.Label = "ΔH2-1:"
        Me.lbdH21.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbdH21.LabelWidth = 65
        Me.lbdH21.Name = "lbdH21"
        Me.lbdH21.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item10
        '
        Me.Item10.Enabled = False
        Me.Item10.Height = 10
        Me.Item10.Name = "Item10"
        '
        'cmdOK
        '
        Me.cmdOK.ButtonLike = True
        Me.cmdOK.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdOK.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Drawing.FillDirection))
        Me.cmdOK.Height = 20
        Me.cmdOK.Label = "-"
        Me.cmdOK.LabelDrawShortcuts = True
        Me.cmdOK.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdOK.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdOK.LabelWidth = 0
        Me.cmdOK.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdOK.TextDrawShortcuts = True
        Me.cmdOK.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdOK.TextShortcutForeColor = System.Drawing.Color.White
        '
        'ImageListBT
        '
        Me.ImageListBT.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageListBT.Images.Clear()
        Me.ImageListBT.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageListBT.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        '
        'frmStreckenberechnung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStreckenberechnung"
        Me.Text = "Streckenberechnung"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_1 As ItemLink_MideVo
    Friend WithEvents Header1Pkt_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header1Pkt_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_2 As ItemLink_MideVo
    Friend WithEvents Header2Pkt_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header2Pkt_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbStrecke As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbRichtung As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbdSErl As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbdH21 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdOK As ItemLink_MideVo
    Friend WithEvents ItemPicture_Speichern1 As ItemPicture_MideVo
    Friend WithEvents ItemPicture_Speichern2 As ItemPicture_MideVo
    Friend WithEvents txtPNR_1 As ItemTextBox_MideVo
    Friend WithEvents txtPNR_2 As ItemTextBox_MideVo
    Friend WithEvents Item1_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtStreckeGemessen As ItemNumeric_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderdSIst As Renvaren.Controls.DetailView.Item
    Friend WithEvents ImageListBT As System.Windows.Forms.ImageList
End Class
