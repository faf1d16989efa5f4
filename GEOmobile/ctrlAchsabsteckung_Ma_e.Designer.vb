<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlAchsabsteckung_Maße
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlAchsabsteckung_Maße))
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.itmMaßA = New Renvaren.Controls.DetailView.Item()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.itmMaß_E_gerechnet = New Renvaren.Controls.DetailView.Item()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.itmMaßE = New Renvaren.Controls.DetailView.Item()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.ItemdSerl = New Renvaren.Controls.DetailView.Item()
        Me.ItemdSist = New Renvaren.Controls.DetailView.Item()
        Me.lbTitel = New System.Windows.Forms.Label()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.txtAnlegemaß = New MideVo_Controls.Textbox_MideVo()
        Me.txtEndmaß = New MideVo_Controls.Textbox_MideVo()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.LeftRight)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.itmMaßA)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.itmMaß_E_gerechnet)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.itmMaßE)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.ItemdSerl)
        Me.DetailView1.Items.Add(Me.ItemdSist)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(230, 173)
        Me.DetailView1.TabIndex = 0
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
        'itmMaßA
        '
        Me.itmMaßA.Enabled = False
        Me.itmMaßA.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmMaßA.Label = "Anlegemaß:"
        Me.itmMaßA.LabelFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.itmMaßA.LabelWidth = 95
        Me.itmMaßA.Name = "itmMaßA"
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 10
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'itmMaß_E_gerechnet
        '
        Me.itmMaß_E_gerechnet.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmMaß_E_gerechnet.Label = "ger. Endmaß:"
        Me.itmMaß_E_gerechnet.LabelFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.itmMaß_E_gerechnet.LabelWidth = 95
        Me.itmMaß_E_gerechnet.Name = "itmMaß_E_gerechnet"
        Me.itmMaß_E_gerechnet.Text = "123,456"
        Me.itmMaß_E_gerechnet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmMaß_E_gerechnet.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 12
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'itmMaßE
        '
        Me.itmMaßE.Enabled = False
        Me.itmMaßE.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmMaßE.Label = "Endmaß:"
        Me.itmMaßE.LabelFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.itmMaßE.LabelWidth = 95
        Me.itmMaßE.Name = "itmMaßE"
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 12
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'ItemdSerl
        '
        Me.ItemdSerl.Enabled = False
        Me.ItemdSerl.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemdSerl.Label = "ΔsErl:"
        Me.ItemdSerl.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ItemdSerl.LabelWidth = 40
        Me.ItemdSerl.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.ItemdSerl.Name = "ItemdSerl"
        Me.ItemdSerl.Text = "0.000"
        Me.ItemdSerl.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemdSist
        '
        Me.ItemdSist.Enabled = False
        Me.ItemdSist.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemdSist.Label = "ΔsIst:"
        Me.ItemdSist.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ItemdSist.LabelWidth = 40
        Me.ItemdSist.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.ItemdSist.Name = "ItemdSist"
        Me.ItemdSist.NewLine = False
        Me.ItemdSist.Text = "0.000"
        Me.ItemdSist.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'lbTitel
        '
        Me.lbTitel.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lbTitel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbTitel.ForeColor = System.Drawing.Color.Black
        Me.lbTitel.Location = New System.Drawing.Point(0, 0)
        Me.lbTitel.Name = "lbTitel"
        Me.lbTitel.Size = New System.Drawing.Size(230, 17)
        Me.lbTitel.Text = "Achsabsteckung: Maße"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FlatInstant
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftRight)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopBottom)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftRight)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(20, 141)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 62
        Me.cmdOK.TabStop = False
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FlatInstant
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.ForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftRight)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopBottom)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftRight)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(121, 141)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAbbrechen.TabIndex = 63
        Me.cmdAbbrechen.TabStop = False
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.TopRightPadding
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'txtAnlegemaß
        '
        Me.txtAnlegemaß.BackColor = System.Drawing.Color.White
        Me.txtAnlegemaß.Beschreibung_OnScreen_Tastatur = "Anlegemaß:"
        Me.txtAnlegemaß.DecimalPlaces = 3
        Me.txtAnlegemaß.DefaultTextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.txtAnlegemaß.Disto_unterstützt = True
        Me.txtAnlegemaß.ist_numerisch = True
        Me.txtAnlegemaß.Location = New System.Drawing.Point(113, 25)
        Me.txtAnlegemaß.Name = "txtAnlegemaß"
        Me.txtAnlegemaß.Size = New System.Drawing.Size(100, 23)
        Me.txtAnlegemaß.TabIndex = 65
        Me.txtAnlegemaß.TabStop = False
        '
        'txtEndmaß
        '
        Me.txtEndmaß.BackColor = System.Drawing.Color.White
        Me.txtEndmaß.Beschreibung_OnScreen_Tastatur = "Endmaß:"
        Me.txtEndmaß.DecimalPlaces = 3
        Me.txtEndmaß.DefaultTextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.txtEndmaß.Disto_unterstützt = True
        Me.txtEndmaß.ist_numerisch = True
        Me.txtEndmaß.Location = New System.Drawing.Point(113, 80)
        Me.txtEndmaß.Name = "txtEndmaß"
        Me.txtEndmaß.Size = New System.Drawing.Size(100, 23)
        Me.txtEndmaß.TabIndex = 66
        Me.txtEndmaß.TabStop = False
        '
        'ctrlAchsabsteckung_Maße
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.txtEndmaß)
        Me.Controls.Add(Me.txtAnlegemaß)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.lbTitel)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlAchsabsteckung_Maße"
        Me.Size = New System.Drawing.Size(230, 173)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents lbTitel As System.Windows.Forms.Label
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtAnlegemaß As MideVo_Controls.Textbox_MideVo
    Friend WithEvents txtEndmaß As MideVo_Controls.Textbox_MideVo
    Friend WithEvents itmMaß_E_gerechnet As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmMaßA As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmMaßE As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemdSerl As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemdSist As Renvaren.Controls.DetailView.Item

End Class
