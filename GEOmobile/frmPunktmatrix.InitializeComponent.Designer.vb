#Disable Warning BC42105 ' Funktion verwendet nicht alle Codepfade, um einen Wert zurückzugeben
Partial Public Class frmPunktmatrix
    Inherits MideVo_Controls.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPunktmatrix))
        Me.cmdZurück = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdHinzu = New MideVo_Controls.ImageButton_MideVo()
        Me.picGrafik = New GEO_mobile.ctrlPunktmatrix_mit_Scrolling()
        Me.cmdZoomPlus = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdZoomMinus = New MideVo_Controls.ImageButton_MideVo()
        Me.CtrlMaßstab1 = New GEO_mobile.ctrlMaßstab()
        Me.PanelEinstellungen = New System.Windows.Forms.Panel()
        Me.lvPNR_Suche = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.cmdEinstellungen_Abbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdEinstellungen_OK = New MideVo_Controls.ImageButton_MideVo()
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderEinstellungen = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.chkPNR_Anzeigen = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.chkLinien_Anzeigen = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.chkBeschriftungen_Anzeigen = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.chkFlächen_Anzeigen = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item9 = New Renvaren.Controls.DetailView.Item()
        Me.chkKMQGitter = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.chkPNR_Kürzen = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.txtPNR_Anzahl_Stellen = New ItemNumeric_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.cmbAltNeu_Vorwahl = New ItemCombobox_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.chkAnzeigen_Alt = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.chkAnzeigen_Neu = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.cmbAltbestand = New ItemCombobox_MideVo()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.chkAlternative_LSTs = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item10 = New Renvaren.Controls.DetailView.Item()
        Me.chkBerechnungspunkteMarkieren = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.ItemPageBreak_MideVo1 = New ItemPageBreak_MideVo()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNR_Suche = New ItemTextBox_MideVo()
        Me.ItemPageBreak_MideVo2 = New ItemPageBreak_MideVo()
        Me.cmdEinstellungen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdZoomAusgang = New MideVo_Controls.ImageButton_MideVo()
        Me.LabelPNR = New GEO_mobile.ctrlTransparentText()
        Me.cmdBerechnungszoom = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdLinie_PLUS = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdLinie_MINUS = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdZoomBereich = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdToolbar_unten = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdToolbar_oben = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdPositionAktuell = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdPunktnummern = New MideVo_Controls.ImageButton_MideVo()
        CType(Me.cmdZurück, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHinzu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdZoomPlus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdZoomMinus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEinstellungen.SuspendLayout()
        CType(Me.cmdEinstellungen_Abbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdEinstellungen_OK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdEinstellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdZoomAusgang, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdBerechnungszoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLinie_PLUS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLinie_MINUS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdZoomBereich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdToolbar_unten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdToolbar_oben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdPositionAktuell, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdPunktnummern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdZurück
        '
        Me.cmdZurück.BackColor = System.Drawing.Color.Silver
        Me.cmdZurück.BorderColor = System.Drawing.Color.Black
        Me.cmdZurück.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdZurück.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdZurück.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdZurück.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdZurück.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdZurück.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdZurück.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdZurück.ImageDefault = CType(resources.GetObject("cmdZurück.ImageDefault"), System.Drawing.Image)
        Me.cmdZurück.ImageVgaDefault = CType(resources.GetObject("cmdZurück.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdZurück.Location = New System.Drawing.Point(279, 173)
        Me.cmdZurück.MaxStretchImageSize = New System.Drawing.Size(28, 28)
        Me.cmdZurück.Name = "cmdZurück"
        Me.cmdZurück.Rechtsklick_möglich = False
        Me.cmdZurück.Size = New System.Drawing.Size(38, 32)
        Me.cmdZurück.StretchImage = True
        Me.cmdZurück.TabIndex = 11
        Me.cmdZurück.Visible = False
        Me.cmdZurück.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdHinzu
        '
        Me.cmdHinzu.BackColor = System.Drawing.Color.Silver
        Me.cmdHinzu.BorderColor = System.Drawing.Color.Black
        Me.cmdHinzu.BorderCornerSize = 1
        Me.cmdHinzu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdHinzu.DisabledForeColor = System.Drawing.Color.Black
        Me.cmdHinzu.Enabled = False
        Me.cmdHinzu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdHinzu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdHinzu.ForeColor = System.Drawing.Color.Black
        Me.cmdHinzu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdHinzu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdHinzu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdHinzu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdHinzu.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.BOTTOMCENTER
        Me.cmdHinzu.ImageDefault = CType(resources.GetObject("cmdHinzu.ImageDefault"), System.Drawing.Image)
        Me.cmdHinzu.ImageVgaDefault = CType(resources.GetObject("cmdHinzu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdHinzu.Location = New System.Drawing.Point(279, 139)
        Me.cmdHinzu.MaxStretchImageSize = New System.Drawing.Size(28, 28)
        Me.cmdHinzu.Name = "cmdHinzu"
        Me.cmdHinzu.Rechtsklick_möglich = False
        Me.cmdHinzu.Size = New System.Drawing.Size(38, 32)
        Me.cmdHinzu.StretchImage = True
        Me.cmdHinzu.TabIndex = 10
        Me.cmdHinzu.Text = "A"
        Me.cmdHinzu.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MIDDLELEFT
        Me.cmdHinzu.TextLocation = New System.Drawing.Point(3, 1)
        Me.cmdHinzu.Visible = False
        Me.cmdHinzu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'picGrafik
        '
        Me.picGrafik.Location = New System.Drawing.Point(0, 0)
        Me.picGrafik.Name = "picGrafik"
        Me.picGrafik.Size = New System.Drawing.Size(277, 240)
        Me.picGrafik.TabIndex = 4
        '
        'cmdZoomPlus
        '
        Me.cmdZoomPlus.BackColor = System.Drawing.Color.Silver
        Me.cmdZoomPlus.BorderColor = System.Drawing.Color.Black
        Me.cmdZoomPlus.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdZoomPlus.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdZoomPlus.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdZoomPlus.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdZoomPlus.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdZoomPlus.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdZoomPlus.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdZoomPlus.ImageDefault = CType(resources.GetObject("cmdZoomPlus.ImageDefault"), System.Drawing.Image)
        Me.cmdZoomPlus.ImageVgaDefault = CType(resources.GetObject("cmdZoomPlus.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdZoomPlus.Location = New System.Drawing.Point(279, 37)
        Me.cmdZoomPlus.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdZoomPlus.Name = "cmdZoomPlus"
        Me.cmdZoomPlus.Rechtsklick_möglich = False
        Me.cmdZoomPlus.Size = New System.Drawing.Size(38, 32)
        Me.cmdZoomPlus.StretchImage = True
        Me.cmdZoomPlus.TabIndex = 13
        Me.cmdZoomPlus.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdZoomMinus
        '
        Me.cmdZoomMinus.BackColor = System.Drawing.Color.Silver
        Me.cmdZoomMinus.BorderColor = System.Drawing.Color.Black
        Me.cmdZoomMinus.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdZoomMinus.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdZoomMinus.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdZoomMinus.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdZoomMinus.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdZoomMinus.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdZoomMinus.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdZoomMinus.ImageDefault = CType(resources.GetObject("cmdZoomMinus.ImageDefault"), System.Drawing.Image)
        Me.cmdZoomMinus.ImageVgaDefault = CType(resources.GetObject("cmdZoomMinus.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdZoomMinus.Location = New System.Drawing.Point(279, 71)
        Me.cmdZoomMinus.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdZoomMinus.Name = "cmdZoomMinus"
        Me.cmdZoomMinus.Rechtsklick_möglich = False
        Me.cmdZoomMinus.Size = New System.Drawing.Size(38, 32)
        Me.cmdZoomMinus.StretchImage = True
        Me.cmdZoomMinus.TabIndex = 14
        Me.cmdZoomMinus.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'CtrlMaßstab1
        '
        Me.CtrlMaßstab1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CtrlMaßstab1.Location = New System.Drawing.Point(3, 3)
        Me.CtrlMaßstab1.Name = "CtrlMaßstab1"
        Me.CtrlMaßstab1.Size = New System.Drawing.Size(142, 24)
        Me.CtrlMaßstab1.TabIndex = 18
        '
        'PanelEinstellungen
        '
        Me.PanelEinstellungen.Controls.Add(Me.lvPNR_Suche)
        Me.PanelEinstellungen.Controls.Add(Me.cmdEinstellungen_Abbrechen)
        Me.PanelEinstellungen.Controls.Add(Me.cmdEinstellungen_OK)
        Me.PanelEinstellungen.Controls.Add(Me.DetailView1)
        Me.PanelEinstellungen.Location = New System.Drawing.Point(63, 51)
        Me.PanelEinstellungen.Name = "PanelEinstellungen"
        Me.PanelEinstellungen.Size = New System.Drawing.Size(195, 133)
        Me.PanelEinstellungen.Visible = False
        '
        'lvPNR_Suche
        '
        Me.lvPNR_Suche.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvPNR_Suche.Columns.Add(Me.ColumnHeader1)
        Me.lvPNR_Suche.Columns.Add(Me.ColumnHeader2)
        Me.lvPNR_Suche.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lvPNR_Suche.FullRowSelect = True
        Me.lvPNR_Suche.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvPNR_Suche.Location = New System.Drawing.Point(85, 54)
        Me.lvPNR_Suche.Name = "lvPNR_Suche"
        Me.lvPNR_Suche.Size = New System.Drawing.Size(218, 143)
        Me.lvPNR_Suche.TabIndex = 50
        Me.lvPNR_Suche.View = System.Windows.Forms.View.Details
        Me.lvPNR_Suche.Visible = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Punktnummer"
        Me.ColumnHeader1.Width = 160
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "LST"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 50
        '
        'cmdEinstellungen_Abbrechen
        '
        Me.cmdEinstellungen_Abbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdEinstellungen_Abbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdEinstellungen_Abbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdEinstellungen_Abbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdEinstellungen_Abbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdEinstellungen_Abbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdEinstellungen_Abbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdEinstellungen_Abbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdEinstellungen_Abbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdEinstellungen_Abbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MIDDLERIGHT
        Me.cmdEinstellungen_Abbrechen.ImageDefault = CType(resources.GetObject("cmdEinstellungen_Abbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdEinstellungen_Abbrechen.ImageVgaDefault = CType(resources.GetObject("cmdEinstellungen_Abbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdEinstellungen_Abbrechen.Location = New System.Drawing.Point(228, 208)
        Me.cmdEinstellungen_Abbrechen.Name = "cmdEinstellungen_Abbrechen"
        Me.cmdEinstellungen_Abbrechen.Rechtsklick_möglich = False
        Me.cmdEinstellungen_Abbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdEinstellungen_Abbrechen.TabIndex = 61
        Me.cmdEinstellungen_Abbrechen.Text = "Abbrechen"
        Me.cmdEinstellungen_Abbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MIDDLECENTER
        Me.cmdEinstellungen_Abbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdEinstellungen_OK
        '
        Me.cmdEinstellungen_OK.BackColor = System.Drawing.Color.Silver
        Me.cmdEinstellungen_OK.BorderColor = System.Drawing.Color.Black
        Me.cmdEinstellungen_OK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdEinstellungen_OK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdEinstellungen_OK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdEinstellungen_OK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdEinstellungen_OK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdEinstellungen_OK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdEinstellungen_OK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdEinstellungen_OK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MIDDLERIGHT
        Me.cmdEinstellungen_OK.ImageDefault = CType(resources.GetObject("cmdEinstellungen_OK.ImageDefault"), System.Drawing.Image)
        Me.cmdEinstellungen_OK.ImageVgaDefault = CType(resources.GetObject("cmdEinstellungen_OK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdEinstellungen_OK.Location = New System.Drawing.Point(133, 208)
        Me.cmdEinstellungen_OK.Name = "cmdEinstellungen_OK"
        Me.cmdEinstellungen_OK.Rechtsklick_möglich = False
        Me.cmdEinstellungen_OK.Size = New System.Drawing.Size(89, 29)
        Me.cmdEinstellungen_OK.TabIndex = 60
        Me.cmdEinstellungen_OK.Text = "OK"
        Me.cmdEinstellungen_OK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BackColor = System.Drawing.SystemColors.Window
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.WhiteSmoke, Renvaren.Controls.DetailView.FillDirection.VerticalCenter)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderEinstellungen)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.chkPNR_Anzeigen)
        Me.DetailView1.Items.Add(Me.chkLinien_Anzeigen)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.chkBeschriftungen_Anzeigen)
        Me.DetailView1.Items.Add(Me.chkFlächen_Anzeigen)
        Me.DetailView1.Items.Add(Me.Item9)
        Me.DetailView1.Items.Add(Me.chkKMQGitter)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.chkPNR_Kürzen)
        Me.DetailView1.Items.Add(Me.txtPNR_Anzahl_Stellen)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.cmbAltNeu_Vorwahl)
        Me.DetailView1.Items.Add(Me.Item7)
        Me.DetailView1.Items.Add(Me.chkAnzeigen_Alt)
        Me.DetailView1.Items.Add(Me.chkAnzeigen_Neu)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.cmbAltbestand)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.chkAlternative_LSTs)
        Me.DetailView1.Items.Add(Me.Item10)
        Me.DetailView1.Items.Add(Me.chkBerechnungspunkteMarkieren)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo1)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.txtPNR_Suche)
        Me.DetailView1.Items.Add(Me.ItemPageBreak_MideVo2)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagesLocation = Renvaren.Controls.DetailView.RenvarenPagesLocation.Top
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.TabControl
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(195, 133)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'HeaderEinstellungen
        '
        Me.HeaderEinstellungen.Enabled = False
        Me.HeaderEinstellungen.Height = 0
        Me.HeaderEinstellungen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderEinstellungen.Label = "Grafik konfigurieren"
        Me.HeaderEinstellungen.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderEinstellungen.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderEinstellungen.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderEinstellungen.Name = "HeaderEinstellungen"
        Me.HeaderEinstellungen.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.HeaderEinstellungen.Visible = False
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 4
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'chkPNR_Anzeigen
        '
        Me.chkPNR_Anzeigen.Checked = True
        Me.chkPNR_Anzeigen.FitToHeight = True
        Me.chkPNR_Anzeigen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.chkPNR_Anzeigen.ItemWidth = 230
        Me.chkPNR_Anzeigen.Label = "Anzeigen:"
        Me.chkPNR_Anzeigen.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.chkPNR_Anzeigen.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.chkPNR_Anzeigen.LabelWidth = 100
        Me.chkPNR_Anzeigen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.chkPNR_Anzeigen.Name = "chkPNR_Anzeigen"
        Me.chkPNR_Anzeigen.Text = "Punktnummern"
        Me.chkPNR_Anzeigen.ThreeState = False
        '
        'chkLinien_Anzeigen
        '
        Me.chkLinien_Anzeigen.Checked = True
        Me.chkLinien_Anzeigen.FitToHeight = True
        Me.chkLinien_Anzeigen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.chkLinien_Anzeigen.Label = " "
        Me.chkLinien_Anzeigen.LabelWidth = 0
        Me.chkLinien_Anzeigen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.chkLinien_Anzeigen.Name = "chkLinien_Anzeigen"
        Me.chkLinien_Anzeigen.NewLine = False
        Me.chkLinien_Anzeigen.Text = "Linien"
        Me.chkLinien_Anzeigen.ThreeState = False
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 2
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'chkBeschriftungen_Anzeigen
        '
        Me.chkBeschriftungen_Anzeigen.Checked = True
        Me.chkBeschriftungen_Anzeigen.FitToHeight = True
        Me.chkBeschriftungen_Anzeigen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.chkBeschriftungen_Anzeigen.ItemWidth = 230
        Me.chkBeschriftungen_Anzeigen.Label = " "
        Me.chkBeschriftungen_Anzeigen.LabelWidth = 100
        Me.chkBeschriftungen_Anzeigen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.chkBeschriftungen_Anzeigen.Name = "chkBeschriftungen_Anzeigen"
        Me.chkBeschriftungen_Anzeigen.Text = "Beschriftungen"
        Me.chkBeschriftungen_Anzeigen.ThreeState = False
        '
        'chkFlächen_Anzeigen
        '
        Me.chkFlächen_Anzeigen.Checked = True
        Me.chkFlächen_Anzeigen.FitToHeight = True
        Me.chkFlächen_Anzeigen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.chkFlächen_Anzeigen.Label = " "
        Me.chkFlächen_Anzeigen.LabelWidth = 0
        Me.chkFlächen_Anzeigen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.chkFlächen_Anzeigen.Name = "chkFlächen_Anzeigen"
        Me.chkFlächen_Anzeigen.NewLine = False
        Me.chkFlächen_Anzeigen.Text = "Flächen"
        Me.chkFlächen_Anzeigen.ThreeState = False
        '
        'Item9
        '
        Me.Item9.Enabled = False
        Me.Item9.Height = 2
        Me.Item9.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item9.Name = "Item9"
        '
        'chkKMQGitter
        '
        Me.chkKMQGitter.Checked = True
        Me.chkKMQGitter.FitToHeight = True
        Me.chkKMQGitter.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.chkKMQGitter.Label = " "
        Me.chkKMQGitter.LabelWidth = 100
        Me.chkKMQGitter.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.chkKMQGitter.Name = "chkKMQGitter"
        Me.chkKMQGitter.Text = "Gitter"
        Me.chkKMQGitter.ThreeState = False
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 4
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'chkPNR_Kürzen
        '
        Me.chkPNR_Kürzen.FitToHeight = True
        Me.chkPNR_Kürzen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.chkPNR_Kürzen.ItemWidth = 200
        Me.chkPNR_Kürzen.Label = "Punktnummern:"
        Me.chkPNR_Kürzen.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.chkPNR_Kürzen.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.chkPNR_Kürzen.LabelWidth = 100
        Me.chkPNR_Kürzen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.chkPNR_Kürzen.Name = "chkPNR_Kürzen"
        Me.chkPNR_Kürzen.Text = "kürzen auf"
        Me.chkPNR_Kürzen.ThreeState = False
        '
        'txtPNR_Anzahl_Stellen
        '
        Me.txtPNR_Anzahl_Stellen.Beschreibung_OnScreen_Tastatur = "Anzahl Stellen:"
        Me.txtPNR_Anzahl_Stellen.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPNR_Anzahl_Stellen.Label = "Stelle(n)"
        Me.txtPNR_Anzahl_Stellen.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPNR_Anzahl_Stellen.LabelDrawShortcuts = True
        Me.txtPNR_Anzahl_Stellen.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_Anzahl_Stellen.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_Anzahl_Stellen.LabelWidth = 65
        Me.txtPNR_Anzahl_Stellen.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.txtPNR_Anzahl_Stellen.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPNR_Anzahl_Stellen.Name = "txtPNR_Anzahl_Stellen"
        Me.txtPNR_Anzahl_Stellen.NewLine = False
        Me.txtPNR_Anzahl_Stellen.NoneText = ""
        Me.txtPNR_Anzahl_Stellen.NumericValue = New Decimal(New Integer() {5, 0, 0, 0})
        Me.txtPNR_Anzahl_Stellen.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.NumericUpDown
        Me.txtPNR_Anzahl_Stellen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPNR_Anzahl_Stellen.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 4
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'cmbAltNeu_Vorwahl
        '
        Me.cmbAltNeu_Vorwahl.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbAltNeu_Vorwahl.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.cmbAltNeu_Vorwahl.ItemWidth = 220
        Me.cmbAltNeu_Vorwahl.Label = "Alt/Neu Vorwahl:"
        Me.cmbAltNeu_Vorwahl.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbAltNeu_Vorwahl.LabelDrawShortcuts = True
        Me.cmbAltNeu_Vorwahl.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmbAltNeu_Vorwahl.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbAltNeu_Vorwahl.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbAltNeu_Vorwahl.LabelWidth = 100
        Me.cmbAltNeu_Vorwahl.Name = "cmbAltNeu_Vorwahl"
        Me.cmbAltNeu_Vorwahl.SelectedIndex = 0
        Me.cmbAltNeu_Vorwahl.StringData = New String() {"immer alt", "immer neu", "fragen"}
        Me.cmbAltNeu_Vorwahl.Text = "immer alt"
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 4
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item7.Name = "Item7"
        '
        'chkAnzeigen_Alt
        '
        Me.chkAnzeigen_Alt.Checked = True
        Me.chkAnzeigen_Alt.FitToHeight = True
        Me.chkAnzeigen_Alt.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.chkAnzeigen_Alt.ItemWidth = 200
        Me.chkAnzeigen_Alt.Label = "Alt/Neu anzeigen:"
        Me.chkAnzeigen_Alt.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.chkAnzeigen_Alt.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.chkAnzeigen_Alt.LabelWidth = 100
        Me.chkAnzeigen_Alt.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.chkAnzeigen_Alt.Name = "chkAnzeigen_Alt"
        Me.chkAnzeigen_Alt.Text = "Altpunkte"
        Me.chkAnzeigen_Alt.ThreeState = False
        '
        'chkAnzeigen_Neu
        '
        Me.chkAnzeigen_Neu.Checked = True
        Me.chkAnzeigen_Neu.FitToHeight = True
        Me.chkAnzeigen_Neu.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.chkAnzeigen_Neu.Label = " "
        Me.chkAnzeigen_Neu.LabelHeight = 0
        Me.chkAnzeigen_Neu.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.chkAnzeigen_Neu.Name = "chkAnzeigen_Neu"
        Me.chkAnzeigen_Neu.NewLine = False
        Me.chkAnzeigen_Neu.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.chkAnzeigen_Neu.Text = "Neupunkte"
        Me.chkAnzeigen_Neu.ThreeState = False
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 4
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.Name = "Item8"
        '
        'cmbAltbestand
        '
        Me.cmbAltbestand.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbAltbestand.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.cmbAltbestand.ItemWidth = 220
        Me.cmbAltbestand.Label = "Altbestand:"
        Me.cmbAltbestand.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbAltbestand.LabelDrawShortcuts = True
        Me.cmbAltbestand.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmbAltbestand.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbAltbestand.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbAltbestand.LabelWidth = 100
        Me.cmbAltbestand.Name = "cmbAltbestand"
        Me.cmbAltbestand.SelectedIndex = 0
        Me.cmbAltbestand.StringData = New String() {"anzeigen", "nicht anzeigen", "hellgrau anzeigen"}
        Me.cmbAltbestand.Text = "anzeigen"
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 4
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        '
        'chkAlternative_LSTs
        '
        Me.chkAlternative_LSTs.FitToHeight = True
        Me.chkAlternative_LSTs.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.chkAlternative_LSTs.Label = "Allgemein:"
        Me.chkAlternative_LSTs.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.chkAlternative_LSTs.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.chkAlternative_LSTs.LabelWidth = 100
        Me.chkAlternative_LSTs.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.chkAlternative_LSTs.Name = "chkAlternative_LSTs"
        Me.chkAlternative_LSTs.Text = "ggf. alternative LSTs zeigen"
        Me.chkAlternative_LSTs.ThreeState = False
        '
        'Item10
        '
        Me.Item10.Enabled = False
        Me.Item10.Height = 2
        Me.Item10.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item10.Name = "Item10"
        '
        'chkBerechnungspunkteMarkieren
        '
        Me.chkBerechnungspunkteMarkieren.FitToHeight = True
        Me.chkBerechnungspunkteMarkieren.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.DisabledItemLine
        Me.chkBerechnungspunkteMarkieren.Label = "Sonstiges:"
        Me.chkBerechnungspunkteMarkieren.LabelWidth = 100
        Me.chkBerechnungspunkteMarkieren.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.chkBerechnungspunkteMarkieren.Name = "chkBerechnungspunkteMarkieren"
        Me.chkBerechnungspunkteMarkieren.Text = "Punkte aus gleicher Berechnung einfärben"
        Me.chkBerechnungspunkteMarkieren.ThreeState = False
        '
        'ItemPageBreak_MideVo1
        '
        Me.ItemPageBreak_MideVo1.Name = "ItemPageBreak_MideVo1"
        Me.ItemPageBreak_MideVo1.Text = "Einstellungen"
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 4
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'txtPNR_Suche
        '
        Me.txtPNR_Suche.Beschreibung_OnScreen_Tastatur = "Punktnummer suchen:"
        Me.txtPNR_Suche.ist_PNR_Feld = True
        Me.txtPNR_Suche.Label = "PNR suchen:"
        Me.txtPNR_Suche.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPNR_Suche.LabelDrawShortcuts = True
        Me.txtPNR_Suche.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR_Suche.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_Suche.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_Suche.LabelWidth = 70
        Me.txtPNR_Suche.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtPNR_Suche.MaxLength = 18
        Me.txtPNR_Suche.Name = "txtPNR_Suche"
        Me.txtPNR_Suche.PNR_AltNeu_Einfärbung = False
        '
        'ItemPageBreak_MideVo2
        '
        Me.ItemPageBreak_MideVo2.Name = "ItemPageBreak_MideVo2"
        Me.ItemPageBreak_MideVo2.Text = "PNR suchen"
        '
        'cmdEinstellungen
        '
        Me.cmdEinstellungen.BackColor = System.Drawing.Color.Silver
        Me.cmdEinstellungen.BorderColor = System.Drawing.Color.Black
        Me.cmdEinstellungen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdEinstellungen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdEinstellungen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdEinstellungen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdEinstellungen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdEinstellungen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdEinstellungen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdEinstellungen.ImageDefault = CType(resources.GetObject("cmdEinstellungen.ImageDefault"), System.Drawing.Image)
        Me.cmdEinstellungen.ImageVgaDefault = CType(resources.GetObject("cmdEinstellungen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdEinstellungen.Location = New System.Drawing.Point(279, 3)
        Me.cmdEinstellungen.MaxStretchImageSize = New System.Drawing.Size(28, 28)
        Me.cmdEinstellungen.Name = "cmdEinstellungen"
        Me.cmdEinstellungen.Rechtsklick_möglich = False
        Me.cmdEinstellungen.Size = New System.Drawing.Size(38, 32)
        Me.cmdEinstellungen.StretchImage = True
        Me.cmdEinstellungen.TabIndex = 20
        Me.cmdEinstellungen.Visible = False
        Me.cmdEinstellungen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdZoomAusgang
        '
        Me.cmdZoomAusgang.BackColor = System.Drawing.Color.Silver
        Me.cmdZoomAusgang.BorderColor = System.Drawing.Color.Black
        Me.cmdZoomAusgang.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdZoomAusgang.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdZoomAusgang.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdZoomAusgang.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdZoomAusgang.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdZoomAusgang.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdZoomAusgang.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdZoomAusgang.ImageDefault = CType(resources.GetObject("cmdZoomAusgang.ImageDefault"), System.Drawing.Image)
        Me.cmdZoomAusgang.ImageVgaDefault = CType(resources.GetObject("cmdZoomAusgang.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdZoomAusgang.Location = New System.Drawing.Point(279, 3)
        Me.cmdZoomAusgang.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdZoomAusgang.Name = "cmdZoomAusgang"
        Me.cmdZoomAusgang.Rechtsklick_möglich = False
        Me.cmdZoomAusgang.Size = New System.Drawing.Size(38, 32)
        Me.cmdZoomAusgang.StretchImage = True
        Me.cmdZoomAusgang.TabIndex = 23
        Me.cmdZoomAusgang.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'LabelPNR
        '
        Me.LabelPNR.AutoSize_anhand_Text = True
        Me.LabelPNR.BackColor = System.Drawing.Color.White
        Me.LabelPNR.DrawGradient_Background = True
        Me.LabelPNR.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelPNR.ForeColor = System.Drawing.Color.Green
        Me.LabelPNR.Location = New System.Drawing.Point(3, 220)
        Me.LabelPNR.Name = "LabelPNR"
        Me.LabelPNR.Size = New System.Drawing.Size(122, 18)
        Me.LabelPNR.TabIndex = 26
        Me.LabelPNR.Visible = False
        '
        'cmdBerechnungszoom
        '
        Me.cmdBerechnungszoom.BackColor = System.Drawing.Color.LightGray
        Me.cmdBerechnungszoom.BorderColor = System.Drawing.Color.DimGray
        Me.cmdBerechnungszoom.BorderSize = 2
        Me.cmdBerechnungszoom.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdBerechnungszoom.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.CheckBox
        Me.cmdBerechnungszoom.Enabled = False
        Me.cmdBerechnungszoom.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdBerechnungszoom.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdBerechnungszoom.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdBerechnungszoom.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdBerechnungszoom.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdBerechnungszoom.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdBerechnungszoom.ImageDefault = CType(resources.GetObject("cmdBerechnungszoom.ImageDefault"), System.Drawing.Image)
        Me.cmdBerechnungszoom.ImageVgaDefault = CType(resources.GetObject("cmdBerechnungszoom.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdBerechnungszoom.Location = New System.Drawing.Point(279, 105)
        Me.cmdBerechnungszoom.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdBerechnungszoom.Name = "cmdBerechnungszoom"
        Me.cmdBerechnungszoom.PressedBackColor = System.Drawing.Color.DarkOrange
        Me.cmdBerechnungszoom.PressedBorderColor = System.Drawing.Color.Black
        Me.cmdBerechnungszoom.Rechtsklick_möglich = False
        Me.cmdBerechnungszoom.Size = New System.Drawing.Size(38, 32)
        Me.cmdBerechnungszoom.StretchImage = True
        Me.cmdBerechnungszoom.TabIndex = 28
        Me.cmdBerechnungszoom.Visible = False
        Me.cmdBerechnungszoom.VistaButtonInflate = New System.Drawing.Size(0, 0)
        '
        'cmdLinie_PLUS
        '
        Me.cmdLinie_PLUS.BackColor = System.Drawing.Color.LightGray
        Me.cmdLinie_PLUS.BorderColor = System.Drawing.Color.DimGray
        Me.cmdLinie_PLUS.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdLinie_PLUS.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.CheckBox
        Me.cmdLinie_PLUS.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLinie_PLUS.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLinie_PLUS.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Silver, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdLinie_PLUS.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdLinie_PLUS.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdLinie_PLUS.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdLinie_PLUS.ImageDefault = CType(resources.GetObject("cmdLinie_PLUS.ImageDefault"), System.Drawing.Image)
        Me.cmdLinie_PLUS.ImageVgaDefault = CType(resources.GetObject("cmdLinie_PLUS.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLinie_PLUS.Location = New System.Drawing.Point(279, 37)
        Me.cmdLinie_PLUS.MaxStretchImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLinie_PLUS.Name = "cmdLinie_PLUS"
        Me.cmdLinie_PLUS.PressedBackColor = System.Drawing.Color.DarkOrange
        Me.cmdLinie_PLUS.PressedBorderColor = System.Drawing.Color.Black
        Me.cmdLinie_PLUS.Rechtsklick_möglich = True
        Me.cmdLinie_PLUS.Size = New System.Drawing.Size(38, 32)
        Me.cmdLinie_PLUS.StretchImage = True
        Me.cmdLinie_PLUS.TabIndex = 34
        Me.cmdLinie_PLUS.Visible = False
        Me.cmdLinie_PLUS.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdLinie_MINUS
        '
        Me.cmdLinie_MINUS.BackColor = System.Drawing.Color.LightGray
        Me.cmdLinie_MINUS.BorderColor = System.Drawing.Color.DimGray
        Me.cmdLinie_MINUS.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdLinie_MINUS.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.CheckBox
        Me.cmdLinie_MINUS.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLinie_MINUS.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLinie_MINUS.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Silver, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdLinie_MINUS.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdLinie_MINUS.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdLinie_MINUS.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdLinie_MINUS.ImageDefault = CType(resources.GetObject("cmdLinie_MINUS.ImageDefault"), System.Drawing.Image)
        Me.cmdLinie_MINUS.ImageVgaDefault = CType(resources.GetObject("cmdLinie_MINUS.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLinie_MINUS.Location = New System.Drawing.Point(279, 71)
        Me.cmdLinie_MINUS.MaxStretchImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLinie_MINUS.Name = "cmdLinie_MINUS"
        Me.cmdLinie_MINUS.PressedBackColor = System.Drawing.Color.DarkOrange
        Me.cmdLinie_MINUS.PressedBorderColor = System.Drawing.Color.Black
        Me.cmdLinie_MINUS.Rechtsklick_möglich = True
        Me.cmdLinie_MINUS.Size = New System.Drawing.Size(38, 32)
        Me.cmdLinie_MINUS.StretchImage = True
        Me.cmdLinie_MINUS.TabIndex = 35
        Me.cmdLinie_MINUS.Visible = False
        Me.cmdLinie_MINUS.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdZoomBereich
        '
        Me.cmdZoomBereich.BackColor = System.Drawing.Color.LightGray
        Me.cmdZoomBereich.BorderColor = System.Drawing.Color.DimGray
        Me.cmdZoomBereich.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdZoomBereich.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.CheckBox
        Me.cmdZoomBereich.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdZoomBereich.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdZoomBereich.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdZoomBereich.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdZoomBereich.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdZoomBereich.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdZoomBereich.ImageDefault = CType(resources.GetObject("cmdZoomBereich.ImageDefault"), System.Drawing.Image)
        Me.cmdZoomBereich.ImageVgaDefault = CType(resources.GetObject("cmdZoomBereich.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdZoomBereich.Location = New System.Drawing.Point(279, 105)
        Me.cmdZoomBereich.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdZoomBereich.Name = "cmdZoomBereich"
        Me.cmdZoomBereich.PressedBackColor = System.Drawing.Color.DarkOrange
        Me.cmdZoomBereich.PressedBorderColor = System.Drawing.Color.Black
        Me.cmdZoomBereich.Rechtsklick_möglich = False
        Me.cmdZoomBereich.Size = New System.Drawing.Size(38, 32)
        Me.cmdZoomBereich.StretchImage = True
        Me.cmdZoomBereich.TabIndex = 38
        Me.cmdZoomBereich.VistaButtonInflate = New System.Drawing.Size(0, 0)
        '
        'cmdToolbar_unten
        '
        Me.cmdToolbar_unten.BackColor = System.Drawing.Color.Silver
        Me.cmdToolbar_unten.BorderColor = System.Drawing.Color.Black
        Me.cmdToolbar_unten.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdToolbar_unten.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdToolbar_unten.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdToolbar_unten.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdToolbar_unten.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdToolbar_unten.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdToolbar_unten.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdToolbar_unten.ImageDefault = CType(resources.GetObject("cmdToolbar_unten.ImageDefault"), System.Drawing.Image)
        Me.cmdToolbar_unten.ImageVgaDefault = CType(resources.GetObject("cmdToolbar_unten.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdToolbar_unten.Location = New System.Drawing.Point(279, 206)
        Me.cmdToolbar_unten.MaxStretchImageSize = New System.Drawing.Size(28, 28)
        Me.cmdToolbar_unten.Name = "cmdToolbar_unten"
        Me.cmdToolbar_unten.Rechtsklick_möglich = False
        Me.cmdToolbar_unten.Size = New System.Drawing.Size(38, 32)
        Me.cmdToolbar_unten.TabIndex = 39
        Me.cmdToolbar_unten.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdToolbar_oben
        '
        Me.cmdToolbar_oben.BackColor = System.Drawing.Color.Silver
        Me.cmdToolbar_oben.BorderColor = System.Drawing.Color.Black
        Me.cmdToolbar_oben.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdToolbar_oben.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdToolbar_oben.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdToolbar_oben.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdToolbar_oben.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdToolbar_oben.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdToolbar_oben.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdToolbar_oben.ImageDefault = CType(resources.GetObject("cmdToolbar_oben.ImageDefault"), System.Drawing.Image)
        Me.cmdToolbar_oben.ImageVgaDefault = CType(resources.GetObject("cmdToolbar_oben.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdToolbar_oben.Location = New System.Drawing.Point(279, 206)
        Me.cmdToolbar_oben.MaxStretchImageSize = New System.Drawing.Size(28, 28)
        Me.cmdToolbar_oben.Name = "cmdToolbar_oben"
        Me.cmdToolbar_oben.Rechtsklick_möglich = False
        Me.cmdToolbar_oben.Size = New System.Drawing.Size(38, 32)
        Me.cmdToolbar_oben.TabIndex = 40
        Me.cmdToolbar_oben.Visible = False
        Me.cmdToolbar_oben.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdPositionAktuell
        '
        Me.cmdPositionAktuell.BackColor = System.Drawing.Color.LightGray
        Me.cmdPositionAktuell.BorderColor = System.Drawing.Color.DimGray
        Me.cmdPositionAktuell.BorderSize = 2
        Me.cmdPositionAktuell.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdPositionAktuell.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.CheckBox
        Me.cmdPositionAktuell.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdPositionAktuell.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPositionAktuell.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdPositionAktuell.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdPositionAktuell.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdPositionAktuell.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdPositionAktuell.ImageDefault = CType(resources.GetObject("cmdPositionAktuell.ImageDefault"), System.Drawing.Image)
        Me.cmdPositionAktuell.ImageLocation = New System.Drawing.Point(5, 2)
        Me.cmdPositionAktuell.ImageVgaDefault = CType(resources.GetObject("cmdPositionAktuell.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdPositionAktuell.Location = New System.Drawing.Point(279, 139)
        Me.cmdPositionAktuell.MaxStretchImageSize = New System.Drawing.Size(28, 28)
        Me.cmdPositionAktuell.Name = "cmdPositionAktuell"
        Me.cmdPositionAktuell.PressedBackColor = System.Drawing.Color.DarkOrange
        Me.cmdPositionAktuell.PressedBorderColor = System.Drawing.Color.Black
        Me.cmdPositionAktuell.Rechtsklick_möglich = True
        Me.cmdPositionAktuell.Size = New System.Drawing.Size(38, 32)
        Me.cmdPositionAktuell.StretchImage = True
        Me.cmdPositionAktuell.TabIndex = 42
        Me.cmdPositionAktuell.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.TOPCENTER
        Me.cmdPositionAktuell.Visible = False
        Me.cmdPositionAktuell.VistaButtonInflate = New System.Drawing.Size(0, 0)
        Me.cmdPositionAktuell.WordWrap = True
        '
        'cmdPunktnummern
        '
        Me.cmdPunktnummern.BackColor = System.Drawing.Color.Silver
        Me.cmdPunktnummern.BorderColor = System.Drawing.Color.Black
        Me.cmdPunktnummern.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RaisedInner
        Me.cmdPunktnummern.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdPunktnummern.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdPunktnummern.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdPunktnummern.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalCenter)
        Me.cmdPunktnummern.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalCenter)
        Me.cmdPunktnummern.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdPunktnummern.Location = New System.Drawing.Point(279, 173)
        Me.cmdPunktnummern.MaxStretchImageSize = New System.Drawing.Size(28, 28)
        Me.cmdPunktnummern.Name = "cmdPunktnummern"
        Me.cmdPunktnummern.Rechtsklick_möglich = False
        Me.cmdPunktnummern.Size = New System.Drawing.Size(38, 32)
        Me.cmdPunktnummern.StretchImage = True
        Me.cmdPunktnummern.TabIndex = 44
        Me.cmdPunktnummern.Text = "PNR"
        Me.cmdPunktnummern.Visible = False
        Me.cmdPunktnummern.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'frmPunktmatrix
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdPunktnummern)
        Me.Controls.Add(Me.cmdPositionAktuell)
        Me.Controls.Add(Me.cmdHinzu)
        Me.Controls.Add(Me.cmdBerechnungszoom)
        Me.Controls.Add(Me.cmdLinie_PLUS)
        Me.Controls.Add(Me.cmdLinie_MINUS)
        Me.Controls.Add(Me.cmdEinstellungen)
        Me.Controls.Add(Me.cmdToolbar_oben)
        Me.Controls.Add(Me.cmdToolbar_unten)
        Me.Controls.Add(Me.cmdZoomAusgang)
        Me.Controls.Add(Me.cmdZoomBereich)
        Me.Controls.Add(Me.cmdZurück)
        Me.Controls.Add(Me.cmdZoomPlus)
        Me.Controls.Add(Me.cmdZoomMinus)
        Me.Controls.Add(Me.PanelEinstellungen)
        Me.Controls.Add(Me.LabelPNR)
        Me.Controls.Add(Me.CtrlMaßstab1)
        Me.Controls.Add(Me.picGrafik)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPunktmatrix"
        Me.Text = "MideVo Punktmatrix"
        Me.TopMost = True
        CType(Me.cmdZurück, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHinzu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdZoomPlus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdZoomMinus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEinstellungen.ResumeLayout(False)
        CType(Me.cmdEinstellungen_Abbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdEinstellungen_OK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdEinstellungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdZoomAusgang, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdBerechnungszoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLinie_PLUS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLinie_MINUS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdZoomBereich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdToolbar_unten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdToolbar_oben, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPositionAktuell, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPunktnummern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
#Enable Warning BC42105 ' Funktion verwendet nicht alle Codepfade, um einen Wert zurückzugeben
