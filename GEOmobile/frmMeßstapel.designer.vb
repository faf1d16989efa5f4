<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeßstapel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMeßstapel))
        Me.DetailView1 = New DetailView_MideVo
        Me.HeaderTitel1 = New Renvaren.Controls.DetailView.Item
        Me.Item1 = New Renvaren.Controls.DetailView.Item
        Me.HeaderTitel2 = New Renvaren.Controls.DetailView.Item
        Me.cmdAuftragsnr_OK = New MideVo_Controls.ImageButton_MideVo
        Me.cmdAuftragsnr_Abbrechen = New MideVo_Controls.ImageButton_MideVo
        Me.GridBerechnungsdateien = New Renvaren.Controls.SmartGrid.SmartGrid
        Me.Column1 = New Renvaren.Controls.SmartGrid.Column
        Me.Column2 = New Renvaren.Controls.SmartGrid.Column
        Me.Column3 = New Renvaren.Controls.SmartGrid.Column
        Me.Column4 = New Renvaren.Controls.SmartGrid.Column
        Me.Style1 = New Renvaren.Controls.SmartGrid.Style
        Me.cmdStapelLöschen = New MideVo_Controls.ImageButton_MideVo
        Me.cmdStapelHinzu = New MideVo_Controls.ImageButton_MideVo
        Me.cmdStapelUmbenennen = New MideVo_Controls.ImageButton_MideVo
        Me.cmdStapelInfo = New MideVo_Controls.ImageButton_MideVo
        Me.Style2 = New Renvaren.Controls.SmartGrid.Style
        CType(Me.cmdAuftragsnr_OK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAuftragsnr_Abbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdStapelLöschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdStapelHinzu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdStapelUmbenennen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdStapelInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.ToBottom)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel1)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.HeaderTitel2)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.UseGradient = True
        '
        'HeaderTitel1
        '
        Me.HeaderTitel1.Enabled = False
        Me.HeaderTitel1.Height = 0
        Me.HeaderTitel1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel1.Label = "Stapel verwalten"
        Me.HeaderTitel1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel1.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel1.Name = "HeaderTitel1"
        Me.HeaderTitel1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 4
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'HeaderTitel2
        '
        Me.HeaderTitel2.Enabled = False
        Me.HeaderTitel2.Height = 0
        Me.HeaderTitel2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel2.Label = "Projekt: ""123456789012345"""
        Me.HeaderTitel2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderTitel2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel2.Name = "HeaderTitel2"
        Me.HeaderTitel2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'cmdAuftragsnr_OK
        '
        Me.cmdAuftragsnr_OK.BackColor = System.Drawing.Color.Silver
        Me.cmdAuftragsnr_OK.BorderColor = System.Drawing.Color.Black
        Me.cmdAuftragsnr_OK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FlatPopup
        Me.cmdAuftragsnr_OK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAuftragsnr_OK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAuftragsnr_OK.ForeColor = System.Drawing.Color.Black
        Me.cmdAuftragsnr_OK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAuftragsnr_OK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAuftragsnr_OK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAuftragsnr_OK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdAuftragsnr_OK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.VCenterHLeft
        Me.cmdAuftragsnr_OK.ImageDefault = CType(resources.GetObject("cmdAuftragsnr_OK.ImageDefault"), System.Drawing.Image)
        Me.cmdAuftragsnr_OK.ImageVgaDefault = CType(resources.GetObject("cmdAuftragsnr_OK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAuftragsnr_OK.Location = New System.Drawing.Point(133, 208)
        Me.cmdAuftragsnr_OK.Name = "cmdAuftragsnr_OK"
        Me.cmdAuftragsnr_OK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAuftragsnr_OK.Rechtsklick_möglich = False
        Me.cmdAuftragsnr_OK.Size = New System.Drawing.Size(89, 29)
        Me.cmdAuftragsnr_OK.TabIndex = 60
        Me.cmdAuftragsnr_OK.Text = "OK"
        Me.cmdAuftragsnr_OK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAuftragsnr_Abbrechen
        '
        Me.cmdAuftragsnr_Abbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAuftragsnr_Abbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAuftragsnr_Abbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FlatPopup
        Me.cmdAuftragsnr_Abbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAuftragsnr_Abbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAuftragsnr_Abbrechen.ForeColor = System.Drawing.Color.Black
        Me.cmdAuftragsnr_Abbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAuftragsnr_Abbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAuftragsnr_Abbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdAuftragsnr_Abbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAuftragsnr_Abbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.VCenterHLeft
        Me.cmdAuftragsnr_Abbrechen.ImageDefault = CType(resources.GetObject("cmdAuftragsnr_Abbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAuftragsnr_Abbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAuftragsnr_Abbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAuftragsnr_Abbrechen.Location = New System.Drawing.Point(228, 208)
        Me.cmdAuftragsnr_Abbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAuftragsnr_Abbrechen.Name = "cmdAuftragsnr_Abbrechen"
        Me.cmdAuftragsnr_Abbrechen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAuftragsnr_Abbrechen.Rechtsklick_möglich = False
        Me.cmdAuftragsnr_Abbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAuftragsnr_Abbrechen.TabIndex = 61
        Me.cmdAuftragsnr_Abbrechen.Text = "Abbrechen"
        Me.cmdAuftragsnr_Abbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.VCenterHRight
        Me.cmdAuftragsnr_Abbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'GridBerechnungsdateien
        '
        Me.GridBerechnungsdateien.AllowResize = False
        Me.GridBerechnungsdateien.AlternatingBackColor = System.Drawing.Color.White
        Me.GridBerechnungsdateien.BackColor = System.Drawing.Color.White
        Me.GridBerechnungsdateien.BackgroundColor = System.Drawing.Color.White
        Me.GridBerechnungsdateien.Columns.Add(Me.Column1)
        Me.GridBerechnungsdateien.Columns.Add(Me.Column2)
        Me.GridBerechnungsdateien.Columns.Add(Me.Column3)
        Me.GridBerechnungsdateien.Columns.Add(Me.Column4)
        Me.GridBerechnungsdateien.FullRowSelect = True
        Me.GridBerechnungsdateien.GridLineColor = System.Drawing.Color.Silver
        Me.GridBerechnungsdateien.HeaderBackColor = System.Drawing.Color.WhiteSmoke
        Me.GridBerechnungsdateien.HeaderForeColor = System.Drawing.Color.Black
        Me.GridBerechnungsdateien.HeaderVistaStyle = True
        Me.GridBerechnungsdateien.KeyNavigation = True
        Me.GridBerechnungsdateien.Location = New System.Drawing.Point(3, 41)
        Me.GridBerechnungsdateien.Name = "GridBerechnungsdateien"
        Me.GridBerechnungsdateien.Rows.Add(New Renvaren.Controls.SmartGrid.Row(16, New String() {"M01", "Grobabsteckung", "1000", "01.01.2011"}))
        Me.GridBerechnungsdateien.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridBerechnungsdateien.SelectionBackColor = System.Drawing.Color.LightSteelBlue
        Me.GridBerechnungsdateien.SelectionForeColor = System.Drawing.Color.Transparent
        Me.GridBerechnungsdateien.Size = New System.Drawing.Size(263, 161)
        Me.GridBerechnungsdateien.Styles.Add(Me.Style1)
        Me.GridBerechnungsdateien.Styles.Add(Me.Style2)
        Me.GridBerechnungsdateien.TabIndex = 62
        Me.GridBerechnungsdateien.TouchScrolling = True
        '
        'Column1
        '
        Me.Column1.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        Me.Column1.AlternatingStyle = "Style1"
        Me.Column1.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
        Me.Column1.CustomizeCells = True
        Me.Column1.HeaderText = "Stapel"
        Me.Column1.MinimumWidth = 42
        Me.Column1.Name = "Column1"
        Me.Column1.SelectionStyle = "Style1"
        Me.Column1.Style = "Style1"
        Me.Column1.Width = 42
        '
        'Column2
        '
        Me.Column2.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        Me.Column2.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCellsFill
        Me.Column2.CustomizeCells = True
        Me.Column2.HeaderText = "Bezeichnung"
        Me.Column2.MinimumWidth = 80
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 109
        '
        'Column3
        '
        Me.Column3.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        Me.Column3.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
        Me.Column3.CustomizeCells = True
        Me.Column3.HeaderText = "Anz. Ber."
        Me.Column3.MinimumWidth = 52
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 52
        '
        'Column4
        '
        Me.Column4.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        Me.Column4.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
        Me.Column4.CustomizeCells = True
        Me.Column4.HeaderText = "Datum"
        Me.Column4.MinimumWidth = 58
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 58
        '
        'Style1
        '
        Me.Style1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Style1.Name = "Style1"
        '
        'cmdStapelLöschen
        '
        Me.cmdStapelLöschen.BackColor = System.Drawing.Color.Silver
        Me.cmdStapelLöschen.BorderColor = System.Drawing.Color.Black
        Me.cmdStapelLöschen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FlatPopup
        Me.cmdStapelLöschen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdStapelLöschen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdStapelLöschen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdStapelLöschen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdStapelLöschen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdStapelLöschen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
        Me.cmdStapelLöschen.ImageDefault = CType(resources.GetObject("cmdStapelLöschen.ImageDefault"), System.Drawing.Image)
        Me.cmdStapelLöschen.ImageVgaDefault = CType(resources.GetObject("cmdStapelLöschen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdStapelLöschen.Location = New System.Drawing.Point(272, 111)
        Me.cmdStapelLöschen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdStapelLöschen.Name = "cmdStapelLöschen"
        Me.cmdStapelLöschen.Rechtsklick_möglich = False
        Me.cmdStapelLöschen.Size = New System.Drawing.Size(45, 29)
        Me.cmdStapelLöschen.StretchImage = True
        Me.cmdStapelLöschen.TabIndex = 64
        Me.cmdStapelLöschen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.VCenterHRight
        Me.cmdStapelLöschen.TextLocation = New System.Drawing.Point(25, -1)
        Me.cmdStapelLöschen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdStapelHinzu
        '
        Me.cmdStapelHinzu.BackColor = System.Drawing.Color.Silver
        Me.cmdStapelHinzu.BorderColor = System.Drawing.Color.Black
        Me.cmdStapelHinzu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FlatPopup
        Me.cmdStapelHinzu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdStapelHinzu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdStapelHinzu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdStapelHinzu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdStapelHinzu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdStapelHinzu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdStapelHinzu.ImageDefault = CType(resources.GetObject("cmdStapelHinzu.ImageDefault"), System.Drawing.Image)
        Me.cmdStapelHinzu.ImageVgaDefault = CType(resources.GetObject("cmdStapelHinzu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdStapelHinzu.Location = New System.Drawing.Point(272, 41)
        Me.cmdStapelHinzu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdStapelHinzu.Name = "cmdStapelHinzu"
        Me.cmdStapelHinzu.Rechtsklick_möglich = False
        Me.cmdStapelHinzu.Size = New System.Drawing.Size(45, 29)
        Me.cmdStapelHinzu.StretchImage = True
        Me.cmdStapelHinzu.TabIndex = 63
        Me.cmdStapelHinzu.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.VCenterHRight
        Me.cmdStapelHinzu.TextLocation = New System.Drawing.Point(25, -1)
        Me.cmdStapelHinzu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdStapelUmbenennen
        '
        Me.cmdStapelUmbenennen.BackColor = System.Drawing.Color.Silver
        Me.cmdStapelUmbenennen.BorderColor = System.Drawing.Color.Black
        Me.cmdStapelUmbenennen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FlatPopup
        Me.cmdStapelUmbenennen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdStapelUmbenennen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdStapelUmbenennen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdStapelUmbenennen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdStapelUmbenennen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdStapelUmbenennen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Bearbeiten
        Me.cmdStapelUmbenennen.ImageDefault = CType(resources.GetObject("cmdStapelUmbenennen.ImageDefault"), System.Drawing.Image)
        Me.cmdStapelUmbenennen.ImageVgaDefault = CType(resources.GetObject("cmdStapelUmbenennen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdStapelUmbenennen.Location = New System.Drawing.Point(272, 76)
        Me.cmdStapelUmbenennen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdStapelUmbenennen.Name = "cmdStapelUmbenennen"
        Me.cmdStapelUmbenennen.Rechtsklick_möglich = False
        Me.cmdStapelUmbenennen.Size = New System.Drawing.Size(45, 29)
        Me.cmdStapelUmbenennen.StretchImage = True
        Me.cmdStapelUmbenennen.TabIndex = 65
        Me.cmdStapelUmbenennen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.VCenterHRight
        Me.cmdStapelUmbenennen.TextLocation = New System.Drawing.Point(25, -1)
        Me.cmdStapelUmbenennen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdStapelInfo
        '
        Me.cmdStapelInfo.BackColor = System.Drawing.Color.Silver
        Me.cmdStapelInfo.BorderColor = System.Drawing.Color.Black
        Me.cmdStapelInfo.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FlatPopup
        Me.cmdStapelInfo.Enabled = False
        Me.cmdStapelInfo.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdStapelInfo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdStapelInfo.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdStapelInfo.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdStapelInfo.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottom)
        Me.cmdStapelInfo.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Info
        Me.cmdStapelInfo.ImageDefault = CType(resources.GetObject("cmdStapelInfo.ImageDefault"), System.Drawing.Image)
        Me.cmdStapelInfo.ImageVgaDefault = CType(resources.GetObject("cmdStapelInfo.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdStapelInfo.Location = New System.Drawing.Point(272, 146)
        Me.cmdStapelInfo.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdStapelInfo.Name = "cmdStapelInfo"
        Me.cmdStapelInfo.Rechtsklick_möglich = False
        Me.cmdStapelInfo.Size = New System.Drawing.Size(45, 29)
        Me.cmdStapelInfo.StretchImage = True
        Me.cmdStapelInfo.TabIndex = 66
        Me.cmdStapelInfo.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.VCenterHRight
        Me.cmdStapelInfo.TextLocation = New System.Drawing.Point(25, -1)
        Me.cmdStapelInfo.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Style2
        '
        Me.Style2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Style2.ForeColor = System.Drawing.Color.Red
        Me.Style2.Name = "Style2"
        '
        'frmMeßstapel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdStapelInfo)
        Me.Controls.Add(Me.cmdStapelUmbenennen)
        Me.Controls.Add(Me.GridBerechnungsdateien)
        Me.Controls.Add(Me.cmdStapelLöschen)
        Me.Controls.Add(Me.cmdStapelHinzu)
        Me.Controls.Add(Me.cmdAuftragsnr_OK)
        Me.Controls.Add(Me.cmdAuftragsnr_Abbrechen)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMeßstapel"
        Me.Text = "frmMeßstapel"
        CType(Me.cmdAuftragsnr_OK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAuftragsnr_Abbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdStapelLöschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdStapelHinzu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdStapelUmbenennen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdStapelInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents cmdAuftragsnr_OK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAuftragsnr_Abbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents GridBerechnungsdateien As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents Column1 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column3 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column4 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Style1 As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents cmdStapelLöschen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdStapelHinzu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents HeaderTitel1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderTitel2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Column2 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents cmdStapelUmbenennen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdStapelInfo As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Style2 As Renvaren.Controls.SmartGrid.Style

End Class
