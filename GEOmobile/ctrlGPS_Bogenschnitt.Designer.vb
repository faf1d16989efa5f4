<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlGPS_Bogenschnitt
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If

        If disposing Then
            If _Daten_aus_Datei_StreamReader IsNot Nothing Then
                _Daten_aus_Datei_StreamReader.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlGPS_Bogenschnitt))
        Me.DetailView_MideVo1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.txtKQ_2D_3D = New Renvaren.Controls.DetailView.Item()
        Me.txtDOP = New Renvaren.Controls.DetailView.Item()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.txtStreckeS1 = New ItemNumeric_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.cmdMessen_P2 = New ItemLink_MideVo()
        Me.picMessungOK = New ItemPicture_MideVo()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.txtStreckeS2 = New ItemNumeric_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.cmbHöhe = New ItemCombobox_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.itmSchnittwinkel = New Renvaren.Controls.DetailView.Item()
        Me.ItemPic_Satelliten_Summe = New ItemPicture_MideVo()
        Me.ItemPic_Antennenstatus = New ItemPicture_MideVo()
        Me.ItemPic_Datenstatus = New ItemPicture_MideVo()
        Me.ItemPic_Fix = New ItemPicture_MideVo()
        Me.ItemPic_Skizze = New ItemPicture_MideVo()
        Me.ItemPageBreak_MideVo1 = New ItemPageBreak_MideVo()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.Item9 = New Renvaren.Controls.DetailView.Item()
        Me.cmbReferenz = New ItemCombobox_MideVo()
        Me.Item10 = New Renvaren.Controls.DetailView.Item()
        Me.cmdReferenzPNR = New ItemLink_MideVo()
        Me.txtReferenzPNR = New ItemTextBox_MideVo()
        Me.Item13 = New Renvaren.Controls.DetailView.Item()
        Me.itmDatumUhrzeit = New Renvaren.Controls.DetailView.Item()
        Me.Item15 = New Renvaren.Controls.DetailView.Item()
        Me.Item11 = New Renvaren.Controls.DetailView.Item()
        Me.Item14 = New Renvaren.Controls.DetailView.Item()
        Me.txtStrecke = New ItemNumeric_MideVo()
        Me.Item12 = New Renvaren.Controls.DetailView.Item()
        Me.itmWinkel = New Renvaren.Controls.DetailView.Item()
        Me.ItemPic_Satelliten_Summe2 = New ItemPicture_MideVo()
        Me.ItemPic_Antennenstatus2 = New ItemPicture_MideVo()
        Me.ItemPic_Datenstatus2 = New ItemPicture_MideVo()
        Me.ItemPic_Skizze_Referenzrichtung = New ItemPicture_MideVo()
        Me.ItemPageBreak_MideVo2 = New ItemPageBreak_MideVo()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.tmr_GPS_Daten = New System.Windows.Forms.Timer()
        Me.ImageList_Referenzrichtung = New System.Windows.Forms.ImageList()
        Me.tmrUhrzeit = New System.Windows.Forms.Timer()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView_MideVo1
        '
        Me.DetailView_MideVo1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView_MideVo1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView_MideVo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView_MideVo1.EnableDesignTimeCustomItems = True
        Me.DetailView_MideVo1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Gainsboro, Renvaren.Controls.DetailView.FillDirection.Horizontal)
        Me.DetailView_MideVo1.GradientColor_erzwingen = False
        Me.DetailView_MideVo1.Items.Add(Me.Item1)
        Me.DetailView_MideVo1.Items.Add(Me.Item5)
        Me.DetailView_MideVo1.Items.Add(Me.txtKQ_2D_3D)
        Me.DetailView_MideVo1.Items.Add(Me.txtDOP)
        Me.DetailView_MideVo1.Items.Add(Me.Item6)
        Me.DetailView_MideVo1.Items.Add(Me.txtStreckeS1)
        Me.DetailView_MideVo1.Items.Add(Me.Item7)
        Me.DetailView_MideVo1.Items.Add(Me.cmdMessen_P2)
        Me.DetailView_MideVo1.Items.Add(Me.picMessungOK)
        Me.DetailView_MideVo1.Items.Add(Me.Item3)
        Me.DetailView_MideVo1.Items.Add(Me.txtStreckeS2)
        Me.DetailView_MideVo1.Items.Add(Me.Item2)
        Me.DetailView_MideVo1.Items.Add(Me.cmbHöhe)
        Me.DetailView_MideVo1.Items.Add(Me.Item4)
        Me.DetailView_MideVo1.Items.Add(Me.itmSchnittwinkel)
        Me.DetailView_MideVo1.Items.Add(Me.ItemPic_Satelliten_Summe)
        Me.DetailView_MideVo1.Items.Add(Me.ItemPic_Antennenstatus)
        Me.DetailView_MideVo1.Items.Add(Me.ItemPic_Datenstatus)
        Me.DetailView_MideVo1.Items.Add(Me.ItemPic_Fix)
        Me.DetailView_MideVo1.Items.Add(Me.ItemPic_Skizze)
        Me.DetailView_MideVo1.Items.Add(Me.ItemPageBreak_MideVo1)
        Me.DetailView_MideVo1.Items.Add(Me.Item8)
        Me.DetailView_MideVo1.Items.Add(Me.Item9)
        Me.DetailView_MideVo1.Items.Add(Me.cmbReferenz)
        Me.DetailView_MideVo1.Items.Add(Me.Item10)
        Me.DetailView_MideVo1.Items.Add(Me.cmdReferenzPNR)
        Me.DetailView_MideVo1.Items.Add(Me.txtReferenzPNR)
        Me.DetailView_MideVo1.Items.Add(Me.Item13)
        Me.DetailView_MideVo1.Items.Add(Me.itmDatumUhrzeit)
        Me.DetailView_MideVo1.Items.Add(Me.Item15)
        Me.DetailView_MideVo1.Items.Add(Me.Item11)
        Me.DetailView_MideVo1.Items.Add(Me.Item14)
        Me.DetailView_MideVo1.Items.Add(Me.txtStrecke)
        Me.DetailView_MideVo1.Items.Add(Me.Item12)
        Me.DetailView_MideVo1.Items.Add(Me.itmWinkel)
        Me.DetailView_MideVo1.Items.Add(Me.ItemPic_Satelliten_Summe2)
        Me.DetailView_MideVo1.Items.Add(Me.ItemPic_Antennenstatus2)
        Me.DetailView_MideVo1.Items.Add(Me.ItemPic_Datenstatus2)
        Me.DetailView_MideVo1.Items.Add(Me.ItemPic_Skizze_Referenzrichtung)
        Me.DetailView_MideVo1.Items.Add(Me.ItemPageBreak_MideVo2)
        Me.DetailView_MideVo1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView_MideVo1.Name = "DetailView_MideVo1"
        Me.DetailView_MideVo1.PagesLocation = Renvaren.Controls.DetailView.RenvarenPagesLocation.Top
        Me.DetailView_MideVo1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.DisplayMode_Without_ImageStrip
        Me.DetailView_MideVo1.ScrollbarWidth = 0
        Me.DetailView_MideVo1.Size = New System.Drawing.Size(240, 230)
        Me.DetailView_MideVo1.TabIndex = 0
        Me.DetailView_MideVo1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 0
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Label = "GPS Messung"
        Me.Item1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Item1.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Item1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Item1.Name = "Item1"
        Me.Item1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ForceFullSize
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 1
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'txtKQ_2D_3D
        '
        Me.txtKQ_2D_3D.Enabled = False
        Me.txtKQ_2D_3D.Height = 13
        Me.txtKQ_2D_3D.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtKQ_2D_3D.Label = "2D KQ:"
        Me.txtKQ_2D_3D.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtKQ_2D_3D.LabelWidth = 180
        Me.txtKQ_2D_3D.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtKQ_2D_3D.Name = "txtKQ_2D_3D"
        Me.txtKQ_2D_3D.Text = "0,00"
        '
        'txtDOP
        '
        Me.txtDOP.Enabled = False
        Me.txtDOP.Height = 13
        Me.txtDOP.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtDOP.Label = "PDOP:"
        Me.txtDOP.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtDOP.LabelWidth = 180
        Me.txtDOP.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtDOP.Name = "txtDOP"
        Me.txtDOP.Text = "0,00"
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 4
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        '
        'txtStreckeS1
        '
        Me.txtStreckeS1.Beschreibung_OnScreen_Tastatur = "Strecke S1:"
        Me.txtStreckeS1.DecimalPlaces = 2
        Me.txtStreckeS1.Disto_unterstützt = True
        Me.txtStreckeS1.Height = 18
        Me.txtStreckeS1.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtStreckeS1.Label = "Strecke S1:"
        Me.txtStreckeS1.LabelDrawShortcuts = True
        Me.txtStreckeS1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtStreckeS1.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtStreckeS1.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtStreckeS1.LabelWidth = 165
        Me.txtStreckeS1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtStreckeS1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtStreckeS1.Name = "txtStreckeS1"
        Me.txtStreckeS1.NoneText = ""
        Me.txtStreckeS1.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.txtStreckeS1.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.LeftCenter
        Me.txtStreckeS1.UpDownWidth = 0
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 4
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item7.Name = "Item7"
        '
        'cmdMessen_P2
        '
        Me.cmdMessen_P2.ButtonLike = True
        Me.cmdMessen_P2.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdMessen_P2.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdMessen_P2.Height = 20
        Me.cmdMessen_P2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdMessen_P2.ItemWidth = 210
        Me.cmdMessen_P2.LabelDrawShortcuts = True
        Me.cmdMessen_P2.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdMessen_P2.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdMessen_P2.LabelWidth = 80
        Me.cmdMessen_P2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdMessen_P2.Name = "cmdMessen_P2"
        Me.cmdMessen_P2.Rechtsklick_möglich = False
        Me.cmdMessen_P2.Text = "P2 messen"
        Me.cmdMessen_P2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdMessen_P2.TextDrawShortcuts = True
        Me.cmdMessen_P2.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMessen_P2.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdMessen_P2.TextShortcutForeColor = System.Drawing.Color.White
        '
        'picMessungOK
        '
        Me.picMessungOK.AutoTransparent = False
        Me.picMessungOK.Enabled = False
        Me.picMessungOK.freie_Positionierung = True
        Me.picMessungOK.Height = 20
        Me.picMessungOK.Image = CType(resources.GetObject("picMessungOK.Image"), System.Drawing.Bitmap)
        Me.picMessungOK.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.picMessungOK.ItemWidth = 24
        Me.picMessungOK.LabelWidth = 0
        Me.picMessungOK.Name = "picMessungOK"
        Me.picMessungOK.NewLine = False
        Me.picMessungOK.Stretch_Image = False
        Me.picMessungOK.Visible = False
        Me.picMessungOK.XY_Position_auf_Detailview = New System.Drawing.Rectangle(210, 92, 24, 24)
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 4
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'txtStreckeS2
        '
        Me.txtStreckeS2.Beschreibung_OnScreen_Tastatur = "Strecke S2:"
        Me.txtStreckeS2.DecimalPlaces = 2
        Me.txtStreckeS2.Disto_unterstützt = True
        Me.txtStreckeS2.Height = 18
        Me.txtStreckeS2.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtStreckeS2.Label = "Strecke S2:"
        Me.txtStreckeS2.LabelDrawShortcuts = True
        Me.txtStreckeS2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtStreckeS2.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtStreckeS2.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtStreckeS2.LabelWidth = 165
        Me.txtStreckeS2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtStreckeS2.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtStreckeS2.Name = "txtStreckeS2"
        Me.txtStreckeS2.NoneText = ""
        Me.txtStreckeS2.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.txtStreckeS2.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.LeftCenter
        Me.txtStreckeS2.UpDownWidth = 0
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 3
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'cmbHöhe
        '
        Me.cmbHöhe.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbHöhe.Height = 18
        Me.cmbHöhe.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.cmbHöhe.Label = "Höhe:"
        Me.cmbHöhe.LabelDrawShortcuts = True
        Me.cmbHöhe.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmbHöhe.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbHöhe.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbHöhe.LabelWidth = 128
        Me.cmbHöhe.Name = "cmbHöhe"
        Me.cmbHöhe.SelectedIndex = 0
        Me.cmbHöhe.StringData = New String() {"von P1", "von P2", "mitteln", "keine"}
        Me.cmbHöhe.Text = "von P1"
        Me.cmbHöhe.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 4
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'itmSchnittwinkel
        '
        Me.itmSchnittwinkel.ErrorBackground = Renvaren.Controls.DetailView.ErrorBackground.None
        Me.itmSchnittwinkel.Height = 18
        Me.itmSchnittwinkel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmSchnittwinkel.Label = "Schnittwinkel:"
        Me.itmSchnittwinkel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmSchnittwinkel.LabelBackColor = System.Drawing.Color.Gainsboro
        Me.itmSchnittwinkel.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.itmSchnittwinkel.LabelHeight = 18
        Me.itmSchnittwinkel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmSchnittwinkel.Name = "itmSchnittwinkel"
        Me.itmSchnittwinkel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ForceFullSize
        Me.itmSchnittwinkel.Text = "-"
        Me.itmSchnittwinkel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmSchnittwinkel.TextBackColor = System.Drawing.Color.Gainsboro
        Me.itmSchnittwinkel.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPic_Satelliten_Summe
        '
        Me.ItemPic_Satelliten_Summe.AutoTransparent = True
        Me.ItemPic_Satelliten_Summe.Enabled = False
        Me.ItemPic_Satelliten_Summe.freie_Positionierung = True
        Me.ItemPic_Satelliten_Summe.Height = 0
        Me.ItemPic_Satelliten_Summe.Image = CType(resources.GetObject("ItemPic_Satelliten_Summe.Image"), System.Drawing.Bitmap)
        Me.ItemPic_Satelliten_Summe.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Satelliten_Summe.ItemWidth = 0
        Me.ItemPic_Satelliten_Summe.Name = "ItemPic_Satelliten_Summe"
        Me.ItemPic_Satelliten_Summe.NewLine = False
        Me.ItemPic_Satelliten_Summe.Stretch_Image = True
        Me.ItemPic_Satelliten_Summe.XY_Position_auf_Detailview = New System.Drawing.Rectangle(165, 24, 32, 16)
        '
        'ItemPic_Antennenstatus
        '
        Me.ItemPic_Antennenstatus.AutoTransparent = True
        Me.ItemPic_Antennenstatus.Enabled = False
        Me.ItemPic_Antennenstatus.freie_Positionierung = True
        Me.ItemPic_Antennenstatus.Height = 0
        Me.ItemPic_Antennenstatus.Image = CType(resources.GetObject("ItemPic_Antennenstatus.Image"), System.Drawing.Bitmap)
        Me.ItemPic_Antennenstatus.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Antennenstatus.ItemWidth = 0
        Me.ItemPic_Antennenstatus.Name = "ItemPic_Antennenstatus"
        Me.ItemPic_Antennenstatus.NewLine = False
        Me.ItemPic_Antennenstatus.Stretch_Image = True
        Me.ItemPic_Antennenstatus.XY_Position_auf_Detailview = New System.Drawing.Rectangle(200, 24, 16, 16)
        '
        'ItemPic_Datenstatus
        '
        Me.ItemPic_Datenstatus.AutoTransparent = True
        Me.ItemPic_Datenstatus.Enabled = False
        Me.ItemPic_Datenstatus.freie_Positionierung = True
        Me.ItemPic_Datenstatus.Height = 0
        Me.ItemPic_Datenstatus.Image = CType(resources.GetObject("ItemPic_Datenstatus.Image"), System.Drawing.Bitmap)
        Me.ItemPic_Datenstatus.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Datenstatus.ItemWidth = 0
        Me.ItemPic_Datenstatus.Name = "ItemPic_Datenstatus"
        Me.ItemPic_Datenstatus.NewLine = False
        Me.ItemPic_Datenstatus.Stretch_Image = True
        Me.ItemPic_Datenstatus.XY_Position_auf_Detailview = New System.Drawing.Rectangle(220, 24, 16, 16)
        '
        'ItemPic_Fix
        '
        Me.ItemPic_Fix.AutoTransparent = True
        Me.ItemPic_Fix.Enabled = False
        Me.ItemPic_Fix.freie_Positionierung = True
        Me.ItemPic_Fix.Height = 0
        Me.ItemPic_Fix.Image = CType(resources.GetObject("ItemPic_Fix.Image"), System.Drawing.Bitmap)
        Me.ItemPic_Fix.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Fix.ItemWidth = 0
        Me.ItemPic_Fix.LabelWidth = 0
        Me.ItemPic_Fix.Name = "ItemPic_Fix"
        Me.ItemPic_Fix.NewLine = False
        Me.ItemPic_Fix.Stretch_Image = True
        Me.ItemPic_Fix.XY_Position_auf_Detailview = New System.Drawing.Rectangle(110, 42, 26, 26)
        '
        'ItemPic_Skizze
        '
        Me.ItemPic_Skizze.AutoTransparent = False
        Me.ItemPic_Skizze.Enabled = False
        Me.ItemPic_Skizze.freie_Positionierung = True
        Me.ItemPic_Skizze.Height = 0
        Me.ItemPic_Skizze.Image = CType(resources.GetObject("ItemPic_Skizze.Image"), System.Drawing.Bitmap)
        Me.ItemPic_Skizze.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Skizze.ItemWidth = 0
        Me.ItemPic_Skizze.Name = "ItemPic_Skizze"
        Me.ItemPic_Skizze.Stretch_Image = True
        Me.ItemPic_Skizze.TextBackColor = System.Drawing.Color.Black
        Me.ItemPic_Skizze.XY_Position_auf_Detailview = New System.Drawing.Rectangle(4, 40, 76, 120)
        '
        'ItemPageBreak_MideVo1
        '
        Me.ItemPageBreak_MideVo1.Name = "ItemPageBreak_MideVo1"
        Me.ItemPageBreak_MideVo1.Text = "      Bogenschnitt"
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 0
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.Label = "GPS Messung"
        Me.Item8.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Item8.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Item8.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Item8.Name = "Item8"
        Me.Item8.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ForceFullSize
        '
        'Item9
        '
        Me.Item9.Enabled = False
        Me.Item9.Height = 8
        Me.Item9.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item9.Name = "Item9"
        '
        'cmbReferenz
        '
        Me.cmbReferenz.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbReferenz.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.cmbReferenz.Label = "Referenz:"
        Me.cmbReferenz.LabelDrawShortcuts = True
        Me.cmbReferenz.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbReferenz.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbReferenz.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbReferenz.LabelWidth = 140
        Me.cmbReferenz.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbReferenz.Name = "cmbReferenz"
        Me.cmbReferenz.SelectedIndex = 0
        Me.cmbReferenz.StringData = New String() {"Sonne", "Punkt"}
        Me.cmbReferenz.Text = "Sonne"
        Me.cmbReferenz.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item10
        '
        Me.Item10.Enabled = False
        Me.Item10.Height = 6
        Me.Item10.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item10.Name = "Item10"
        '
        'cmdReferenzPNR
        '
        Me.cmdReferenzPNR.ButtonLike = True
        Me.cmdReferenzPNR.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdReferenzPNR.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdReferenzPNR.Height = 20
        Me.cmdReferenzPNR.ItemWidth = 130
        Me.cmdReferenzPNR.LabelDrawShortcuts = True
        Me.cmdReferenzPNR.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdReferenzPNR.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdReferenzPNR.LabelWidth = 80
        Me.cmdReferenzPNR.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdReferenzPNR.Name = "cmdReferenzPNR"
        Me.cmdReferenzPNR.Rechtsklick_möglich = False
        Me.cmdReferenzPNR.Text = "PNR"
        Me.cmdReferenzPNR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdReferenzPNR.TextDrawShortcuts = True
        Me.cmdReferenzPNR.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdReferenzPNR.TextShortcutForeColor = System.Drawing.Color.White
        Me.cmdReferenzPNR.Visible = False
        '
        'txtReferenzPNR
        '
        Me.txtReferenzPNR.Beschreibung_OnScreen_Tastatur = ""
        Me.txtReferenzPNR.Disto_unterstützt = False
        Me.txtReferenzPNR.Height = 20
        Me.txtReferenzPNR.ist_PNR_Feld = True
        Me.txtReferenzPNR.LabelDrawShortcuts = True
        Me.txtReferenzPNR.LabelHeight = 0
        Me.txtReferenzPNR.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtReferenzPNR.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtReferenzPNR.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtReferenzPNR.Name = "txtReferenzPNR"
        Me.txtReferenzPNR.NewLine = False
        Me.txtReferenzPNR.PNR_AltNeu_Einfärbung = False
        Me.txtReferenzPNR.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ForceFullSize
        Me.txtReferenzPNR.Visible = False
        '
        'Item13
        '
        Me.Item13.Enabled = False
        Me.Item13.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item13.ItemWidth = 80
        Me.Item13.Name = "Item13"
        '
        'itmDatumUhrzeit
        '
        Me.itmDatumUhrzeit.Enabled = False
        Me.itmDatumUhrzeit.Height = 20
        Me.itmDatumUhrzeit.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmDatumUhrzeit.Label = "Datum:"
        Me.itmDatumUhrzeit.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDatumUhrzeit.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmDatumUhrzeit.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmDatumUhrzeit.Name = "itmDatumUhrzeit"
        Me.itmDatumUhrzeit.NewLine = False
        Me.itmDatumUhrzeit.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ForceFullSize
        Me.itmDatumUhrzeit.Text = "01.01.2015 / 12:00 Uhr"
        Me.itmDatumUhrzeit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDatumUhrzeit.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item15
        '
        Me.Item15.Enabled = False
        Me.Item15.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item15.Name = "Item15"
        Me.Item15.Visible = False
        '
        'Item11
        '
        Me.Item11.Enabled = False
        Me.Item11.Height = 6
        Me.Item11.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item11.Name = "Item11"
        '
        'Item14
        '
        Me.Item14.Enabled = False
        Me.Item14.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item14.ItemWidth = 85
        Me.Item14.Name = "Item14"
        '
        'txtStrecke
        '
        Me.txtStrecke.Beschreibung_OnScreen_Tastatur = "Strecke zum Zentrum:"
        Me.txtStrecke.DecimalPlaces = 3
        Me.txtStrecke.Disto_unterstützt = True
        Me.txtStrecke.Height = 20
        Me.txtStrecke.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtStrecke.Label = "Strecke zum Zentrum:"
        Me.txtStrecke.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtStrecke.LabelDrawShortcuts = True
        Me.txtStrecke.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtStrecke.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtStrecke.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtStrecke.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtStrecke.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.txtStrecke.Name = "txtStrecke"
        Me.txtStrecke.NewLine = False
        Me.txtStrecke.NoneText = ""
        Me.txtStrecke.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ForceFullSize
        Me.txtStrecke.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtStrecke.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtStrecke.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.LeftCenter
        Me.txtStrecke.UpDownWidth = 0
        '
        'Item12
        '
        Me.Item12.Enabled = False
        Me.Item12.Height = 12
        Me.Item12.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item12.Name = "Item12"
        '
        'itmWinkel
        '
        Me.itmWinkel.Enabled = False
        Me.itmWinkel.Height = 18
        Me.itmWinkel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmWinkel.Label = "Richtungswinkel:"
        Me.itmWinkel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmWinkel.LabelBackColor = System.Drawing.Color.Gainsboro
        Me.itmWinkel.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.itmWinkel.LabelHeight = 18
        Me.itmWinkel.Name = "itmWinkel"
        Me.itmWinkel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.ForceFullSize
        Me.itmWinkel.Text = "-"
        Me.itmWinkel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmWinkel.TextBackColor = System.Drawing.Color.Gainsboro
        Me.itmWinkel.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPic_Satelliten_Summe2
        '
        Me.ItemPic_Satelliten_Summe2.AutoTransparent = True
        Me.ItemPic_Satelliten_Summe2.Enabled = False
        Me.ItemPic_Satelliten_Summe2.freie_Positionierung = True
        Me.ItemPic_Satelliten_Summe2.Height = 0
        Me.ItemPic_Satelliten_Summe2.Image = CType(resources.GetObject("ItemPic_Satelliten_Summe2.Image"), System.Drawing.Bitmap)
        Me.ItemPic_Satelliten_Summe2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Satelliten_Summe2.ItemWidth = 0
        Me.ItemPic_Satelliten_Summe2.Name = "ItemPic_Satelliten_Summe2"
        Me.ItemPic_Satelliten_Summe2.NewLine = False
        Me.ItemPic_Satelliten_Summe2.Stretch_Image = True
        Me.ItemPic_Satelliten_Summe2.XY_Position_auf_Detailview = New System.Drawing.Rectangle(165, 24, 32, 16)
        '
        'ItemPic_Antennenstatus2
        '
        Me.ItemPic_Antennenstatus2.AutoTransparent = True
        Me.ItemPic_Antennenstatus2.Enabled = False
        Me.ItemPic_Antennenstatus2.freie_Positionierung = True
        Me.ItemPic_Antennenstatus2.Height = 0
        Me.ItemPic_Antennenstatus2.Image = CType(resources.GetObject("ItemPic_Antennenstatus2.Image"), System.Drawing.Bitmap)
        Me.ItemPic_Antennenstatus2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Antennenstatus2.ItemWidth = 0
        Me.ItemPic_Antennenstatus2.Name = "ItemPic_Antennenstatus2"
        Me.ItemPic_Antennenstatus2.NewLine = False
        Me.ItemPic_Antennenstatus2.Stretch_Image = True
        Me.ItemPic_Antennenstatus2.XY_Position_auf_Detailview = New System.Drawing.Rectangle(200, 24, 16, 16)
        '
        'ItemPic_Datenstatus2
        '
        Me.ItemPic_Datenstatus2.AutoTransparent = True
        Me.ItemPic_Datenstatus2.Enabled = False
        Me.ItemPic_Datenstatus2.freie_Positionierung = True
        Me.ItemPic_Datenstatus2.Height = 0
        Me.ItemPic_Datenstatus2.Image = CType(resources.GetObject("ItemPic_Datenstatus2.Image"), System.Drawing.Bitmap)
        Me.ItemPic_Datenstatus2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Datenstatus2.ItemWidth = 0
        Me.ItemPic_Datenstatus2.Name = "ItemPic_Datenstatus2"
        Me.ItemPic_Datenstatus2.NewLine = False
        Me.ItemPic_Datenstatus2.Stretch_Image = True
        Me.ItemPic_Datenstatus2.XY_Position_auf_Detailview = New System.Drawing.Rectangle(220, 24, 16, 16)
        '
        'ItemPic_Skizze_Referenzrichtung
        '
        Me.ItemPic_Skizze_Referenzrichtung.AutoTransparent = False
        Me.ItemPic_Skizze_Referenzrichtung.Enabled = False
        Me.ItemPic_Skizze_Referenzrichtung.freie_Positionierung = True
        Me.ItemPic_Skizze_Referenzrichtung.Height = 0
        Me.ItemPic_Skizze_Referenzrichtung.Image = CType(resources.GetObject("ItemPic_Skizze_Referenzrichtung.Image"), System.Drawing.Bitmap)
        Me.ItemPic_Skizze_Referenzrichtung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Skizze_Referenzrichtung.ItemWidth = 0
        Me.ItemPic_Skizze_Referenzrichtung.Name = "ItemPic_Skizze_Referenzrichtung"
        Me.ItemPic_Skizze_Referenzrichtung.Stretch_Image = True
        Me.ItemPic_Skizze_Referenzrichtung.XY_Position_auf_Detailview = New System.Drawing.Rectangle(10, 45, 60, 120)
        '
        'ItemPageBreak_MideVo2
        '
        Me.ItemPageBreak_MideVo2.Name = "ItemPageBreak_MideVo2"
        Me.ItemPageBreak_MideVo2.Text = "   Referenzrichtung"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundedCorners
        Me.cmdOK.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(53, 198)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 64
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundedCorners
        Me.cmdAbbrechen.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.ForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(148, 198)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAbbrechen.TabIndex = 65
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'tmr_GPS_Daten
        '
        Me.tmr_GPS_Daten.Interval = 250
        '
        'ImageList_Referenzrichtung
        '
        Me.ImageList_Referenzrichtung.ImageSize = New System.Drawing.Size(80, 160)
        Me.ImageList_Referenzrichtung.Images.Clear()
        Me.ImageList_Referenzrichtung.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList_Referenzrichtung.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        '
        'tmrUhrzeit
        '
        Me.tmrUhrzeit.Enabled = True
        Me.tmrUhrzeit.Interval = 5000
        '
        'ctrlGPS_Bogenschnitt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.DetailView_MideVo1)
        Me.Name = "ctrlGPS_Bogenschnitt"
        Me.Size = New System.Drawing.Size(240, 230)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView_MideVo1 As DetailView_MideVo
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtStreckeS1 As ItemNumeric_MideVo
    Friend WithEvents cmdMessen_P2 As ItemLink_MideVo
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtStreckeS2 As ItemNumeric_MideVo
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmSchnittwinkel As Renvaren.Controls.DetailView.Item
    Friend WithEvents picMessungOK As ItemPicture_MideVo
    Friend WithEvents ItemPic_Satelliten_Summe As ItemPicture_MideVo
    Friend WithEvents ItemPic_Antennenstatus As ItemPicture_MideVo
    Friend WithEvents ItemPic_Datenstatus As ItemPicture_MideVo
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtKQ_2D_3D As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtDOP As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPic_Fix As ItemPicture_MideVo
    Friend WithEvents tmr_GPS_Daten As System.Windows.Forms.Timer
    Friend WithEvents ItemPic_Skizze As ItemPicture_MideVo
    Friend WithEvents cmbHöhe As ItemCombobox_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ImageList_Referenzrichtung As System.Windows.Forms.ImageList
    Friend WithEvents ItemPageBreak_MideVo1 As ItemPageBreak_MideVo
    Friend WithEvents ItemPageBreak_MideVo2 As ItemPageBreak_MideVo
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPic_Satelliten_Summe2 As ItemPicture_MideVo
    Friend WithEvents ItemPic_Antennenstatus2 As ItemPicture_MideVo
    Friend WithEvents ItemPic_Datenstatus2 As ItemPicture_MideVo
    Friend WithEvents Item9 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbReferenz As ItemCombobox_MideVo
    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdReferenzPNR As ItemLink_MideVo
    Friend WithEvents txtReferenzPNR As ItemTextBox_MideVo
    Friend WithEvents Item11 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmDatumUhrzeit As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmWinkel As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtStrecke As ItemNumeric_MideVo
    Friend WithEvents Item12 As Renvaren.Controls.DetailView.Item
    Friend WithEvents tmrUhrzeit As System.Windows.Forms.Timer
    Friend WithEvents Item13 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item15 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPic_Skizze_Referenzrichtung As ItemPicture_MideVo
End Class
