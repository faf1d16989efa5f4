<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlGPS_Absteckmodus_konfigurieren
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlGPS_Absteckmodus_konfigurieren))
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.cmbAbsteckmodus = New ItemCombobox_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.itmBeschreibung = New Renvaren.Controls.DetailView.Item()
        Me.itmRichtung_berechnet = New Renvaren.Controls.DetailView.Item()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.lbTitel = New System.Windows.Forms.Label()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmd_Messen_P1 = New MideVo_Controls.ImageButton_MideVo()
        Me.cmd_Messen_P2 = New MideVo_Controls.ImageButton_MideVo()
        Me.picAbsteckmodus = New System.Windows.Forms.PictureBox()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmd_Messen_P1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmd_Messen_P2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Gray
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Gainsboro, Renvaren.Controls.DetailView.FillDirection.TopToBottom)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.cmbAbsteckmodus)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.itmBeschreibung)
        Me.DetailView1.Items.Add(Me.itmRichtung_berechnet)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(240, 220)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 32
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Single
        Me.Item1.Name = "Item1"
        '
        'cmbAbsteckmodus
        '
        Me.cmbAbsteckmodus.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbAbsteckmodus.Height = 21
        Me.cmbAbsteckmodus.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.cmbAbsteckmodus.ItemWidth = 180
        Me.cmbAbsteckmodus.Label = "Absteckrichtung:"
        Me.cmbAbsteckmodus.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbAbsteckmodus.LabelDrawShortcuts = True
        Me.cmbAbsteckmodus.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbAbsteckmodus.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbAbsteckmodus.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbAbsteckmodus.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmbAbsteckmodus.Name = "cmbAbsteckmodus"
        Me.cmbAbsteckmodus.SelectedIndex = 0
        Me.cmbAbsteckmodus.StringData = New String() {"Norden", "Sonne", "Sonne + 180°", "beliebige Achse"}
        Me.cmbAbsteckmodus.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Control
        Me.cmbAbsteckmodus.Text = "Norden"
        Me.cmbAbsteckmodus.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 1
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Single
        Me.Item4.LabelHeight = 22
        Me.Item4.Name = "Item4"
        Me.Item4.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Control
        Me.Item4.TextBackColor = System.Drawing.Color.Black
        '
        'itmBeschreibung
        '
        Me.itmBeschreibung.Enabled = False
        Me.itmBeschreibung.Height = 66
        Me.itmBeschreibung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Single
        Me.itmBeschreibung.ItemWidth = 130
        Me.itmBeschreibung.LabelHeight = 4
        Me.itmBeschreibung.Name = "itmBeschreibung"
        Me.itmBeschreibung.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Control
        Me.itmBeschreibung.Text = "Bitte definieren Sie ihre Bezugsgerade durch Aufnahme von Start- und Endpunkt:"
        '
        'itmRichtung_berechnet
        '
        Me.itmRichtung_berechnet.Enabled = False
        Me.itmRichtung_berechnet.Height = 13
        Me.itmRichtung_berechnet.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Single
        Me.itmRichtung_berechnet.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmRichtung_berechnet.LabelForeColor = System.Drawing.Color.Gray
        Me.itmRichtung_berechnet.LabelHeight = 0
        Me.itmRichtung_berechnet.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.itmRichtung_berechnet.Name = "itmRichtung_berechnet"
        Me.itmRichtung_berechnet.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Control
        Me.itmRichtung_berechnet.Text = "Richtung berechnet: 123.4 gon"
        Me.itmRichtung_berechnet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmRichtung_berechnet.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 1
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Single
        Me.Item5.LabelHeight = 4
        Me.Item5.Name = "Item5"
        Me.Item5.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Control
        Me.Item5.TextBackColor = System.Drawing.Color.Black
        '
        'lbTitel
        '
        Me.lbTitel.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lbTitel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbTitel.ForeColor = System.Drawing.Color.Black
        Me.lbTitel.Location = New System.Drawing.Point(0, 0)
        Me.lbTitel.Name = "lbTitel"
        Me.lbTitel.Size = New System.Drawing.Size(240, 17)
        Me.lbTitel.Text = "GPS Absteckrichtung einstellen"
        Me.lbTitel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.None
        Me.cmdOK.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(46, 188)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 62
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.None
        Me.cmdAbbrechen.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.ForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(141, 188)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAbbrechen.TabIndex = 63
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmd_Messen_P1
        '
        Me.cmd_Messen_P1.BackColor = System.Drawing.Color.Silver
        Me.cmd_Messen_P1.BorderColor = System.Drawing.Color.Black
        Me.cmd_Messen_P1.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.None
        Me.cmd_Messen_P1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmd_Messen_P1.Enabled = False
        Me.cmd_Messen_P1.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmd_Messen_P1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmd_Messen_P1.ForeColor = System.Drawing.Color.Black
        Me.cmd_Messen_P1.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmd_Messen_P1.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmd_Messen_P1.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmd_Messen_P1.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmd_Messen_P1.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmd_Messen_P1.Location = New System.Drawing.Point(141, 95)
        Me.cmd_Messen_P1.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmd_Messen_P1.Name = "cmd_Messen_P1"
        Me.cmd_Messen_P1.PressedForeColor = System.Drawing.Color.Black
        Me.cmd_Messen_P1.Rechtsklick_möglich = False
        Me.cmd_Messen_P1.Size = New System.Drawing.Size(89, 29)
        Me.cmd_Messen_P1.StretchImage = True
        Me.cmd_Messen_P1.TabIndex = 67
        Me.cmd_Messen_P1.Text = "Start messen"
        Me.cmd_Messen_P1.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmd_Messen_P2
        '
        Me.cmd_Messen_P2.BackColor = System.Drawing.Color.Silver
        Me.cmd_Messen_P2.BorderColor = System.Drawing.Color.Black
        Me.cmd_Messen_P2.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.None
        Me.cmd_Messen_P2.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmd_Messen_P2.Enabled = False
        Me.cmd_Messen_P2.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmd_Messen_P2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmd_Messen_P2.ForeColor = System.Drawing.Color.Black
        Me.cmd_Messen_P2.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmd_Messen_P2.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmd_Messen_P2.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmd_Messen_P2.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmd_Messen_P2.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmd_Messen_P2.Location = New System.Drawing.Point(141, 128)
        Me.cmd_Messen_P2.Name = "cmd_Messen_P2"
        Me.cmd_Messen_P2.PressedForeColor = System.Drawing.Color.Black
        Me.cmd_Messen_P2.Rechtsklick_möglich = False
        Me.cmd_Messen_P2.Size = New System.Drawing.Size(89, 29)
        Me.cmd_Messen_P2.TabIndex = 68
        Me.cmd_Messen_P2.Text = "Ende messen"
        Me.cmd_Messen_P2.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'picAbsteckmodus
        '
        Me.picAbsteckmodus.BackColor = System.Drawing.Color.White
        Me.picAbsteckmodus.Image = CType(resources.GetObject("picAbsteckmodus.Image"), System.Drawing.Image)
        Me.picAbsteckmodus.Location = New System.Drawing.Point(198, 20)
        Me.picAbsteckmodus.Name = "picAbsteckmodus"
        Me.picAbsteckmodus.Size = New System.Drawing.Size(32, 64)
        Me.picAbsteckmodus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ctrlGPS_Absteckmodus_konfigurieren
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.picAbsteckmodus)
        Me.Controls.Add(Me.cmd_Messen_P2)
        Me.Controls.Add(Me.cmd_Messen_P1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.lbTitel)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlGPS_Absteckmodus_konfigurieren"
        Me.Size = New System.Drawing.Size(240, 220)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmd_Messen_P1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmd_Messen_P2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents lbTitel As System.Windows.Forms.Label
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbAbsteckmodus As ItemCombobox_MideVo
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmBeschreibung As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmRichtung_berechnet As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmd_Messen_P1 As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmd_Messen_P2 As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents picAbsteckmodus As System.Windows.Forms.PictureBox

End Class
