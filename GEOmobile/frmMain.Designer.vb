Partial Class frmMain
    Inherits MideVo_Controls.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.BatteryLife1 = New MideVo_Controls.BatteryLife_Prozent_MideVo
        Me.cmbAuftragsnr_Dateiname = New System.Windows.Forms.ComboBox
        Me.cmdAuftragsnr_Abbrechen = New MideVo_Controls.ImageButton_MideVo
        Me.lbArbeitsdatei = New System.Windows.Forms.Label
        Me.tmrAkku_und_Speicher = New System.Windows.Forms.Timer
        Me.ImageList_Korrekturmodus = New Renvaren.Controls.ImageListEx
        Me.pnlProjektverwaltung = New System.Windows.Forms.Panel
        Me.cmdSchließen = New MideVo_Controls.ImageButton_MideVo
        Me.cmdProjekt_umbenennen = New MideVo_Controls.ImageButton_MideVo
        Me.GridProjekte = New Renvaren.Controls.SmartGrid.SmartGrid
        Me.Column1 = New Renvaren.Controls.SmartGrid.Column
        Me.Column4 = New Renvaren.Controls.SmartGrid.Column
        Me.Column5 = New Renvaren.Controls.SmartGrid.Column
        Me.VScrollBar1 = New Renvaren.Controls.ScrollBar.VScrollBar
        Me.ScrollBarButton1 = New Renvaren.Controls.ScrollBar.ScrollBarButton
        Me.ScrollBarThumb1 = New Renvaren.Controls.ScrollBar.ScrollBarThumb
        Me.Style2 = New Renvaren.Controls.SmartGrid.Style
        Me.cmdSpeichern = New MideVo_Controls.ImageButton_MideVo
        Me.cmdProjekt_Info = New MideVo_Controls.ImageButton_MideVo
        Me.cmdProjekt_löschen = New MideVo_Controls.ImageButton_MideVo
        Me.cmdProjekt_öffnen = New MideVo_Controls.ImageButton_MideVo
        Me.cmdProjekt_neu = New MideVo_Controls.ImageButton_MideVo
        Me.DetailView1 = New DetailView_MideVo
        Me.HeaderTitel1 = New Renvaren.Controls.DetailView.Item
        Me.HeaderTitel2 = New Renvaren.Controls.DetailView.Item
        Me.itmArbeitsdatei = New Renvaren.Controls.DetailView.Item
        Me.ImageList_Speichern_Titelleiste = New System.Windows.Forms.ImageList
        Me.tmrDemo = New System.Windows.Forms.Timer
        Me.tmrGeo8_Austausch = New System.Windows.Forms.Timer
        Me.tmrSekündlich = New System.Windows.Forms.Timer
        Me.CtrlMenü1 = New ctrlMenü
        Me.DetailView2 = New DetailView_MideVo
        Me.Item1 = New Renvaren.Controls.DetailView.Item
        Me.ItemPunktanzahl = New Renvaren.Controls.DetailView.Item
        Me.ItemLST = New Renvaren.Controls.DetailView.Item
        Me.ItemHST_Hochformat = New Renvaren.Controls.DetailView.Item
        Me.ItemProjektname = New Renvaren.Controls.DetailView.Item
        Me.ItemHST = New Renvaren.Controls.DetailView.Item
        Me.ImageList_Speichern_Titelleiste32 = New System.Windows.Forms.ImageList
        Me.ImageListGPS64 = New System.Windows.Forms.ImageList
        Me.cmdGPS_Position = New MideVo_Controls.ImageButton_MideVo
        CType(Me.cmdAuftragsnr_Abbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageList_Korrekturmodus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProjektverwaltung.SuspendLayout()
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdProjekt_umbenennen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GridProjekte.SuspendLayout()
        CType(Me.cmdSpeichern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdProjekt_Info, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdProjekt_löschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdProjekt_öffnen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdProjekt_neu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdGPS_Position, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BatteryLife1
        '
        Me.BatteryLife1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BatteryLife1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular)
        Me.BatteryLife1.ForeColor = System.Drawing.Color.White
        Me.BatteryLife1.Location = New System.Drawing.Point(280, 218)
        Me.BatteryLife1.Name = "BatteryLife1"
        Me.BatteryLife1.Size = New System.Drawing.Size(39, 20)
        Me.BatteryLife1.TabIndex = 5
        '
        'cmbAuftragsnr_Dateiname
        '
        Me.cmbAuftragsnr_Dateiname.BackColor = System.Drawing.Color.White
        Me.cmbAuftragsnr_Dateiname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbAuftragsnr_Dateiname.ForeColor = System.Drawing.Color.Black
        Me.cmbAuftragsnr_Dateiname.Location = New System.Drawing.Point(49, 115)
        Me.cmbAuftragsnr_Dateiname.Name = "cmbAuftragsnr_Dateiname"
        Me.cmbAuftragsnr_Dateiname.Size = New System.Drawing.Size(220, 23)
        Me.cmbAuftragsnr_Dateiname.TabIndex = 1
        Me.cmbAuftragsnr_Dateiname.Visible = False
        '
        'cmdAuftragsnr_Abbrechen
        '
        Me.cmdAuftragsnr_Abbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAuftragsnr_Abbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAuftragsnr_Abbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedWhite
        Me.cmdAuftragsnr_Abbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAuftragsnr_Abbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAuftragsnr_Abbrechen.ForeColor = System.Drawing.Color.Black
        Me.cmdAuftragsnr_Abbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAuftragsnr_Abbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdAuftragsnr_Abbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAuftragsnr_Abbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAuftragsnr_Abbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdAuftragsnr_Abbrechen.ImageDefault = CType(resources.GetObject("cmdAuftragsnr_Abbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAuftragsnr_Abbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAuftragsnr_Abbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAuftragsnr_Abbrechen.Location = New System.Drawing.Point(228, 208)
        Me.cmdAuftragsnr_Abbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAuftragsnr_Abbrechen.Name = "cmdAuftragsnr_Abbrechen"
        Me.cmdAuftragsnr_Abbrechen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAuftragsnr_Abbrechen.Rechtsklick_möglich = False
        Me.cmdAuftragsnr_Abbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAuftragsnr_Abbrechen.StretchImage = True
        Me.cmdAuftragsnr_Abbrechen.TabIndex = 59
        Me.cmdAuftragsnr_Abbrechen.Text = "Verwerfen"
        Me.cmdAuftragsnr_Abbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdAuftragsnr_Abbrechen.Visible = False
        Me.cmdAuftragsnr_Abbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'lbArbeitsdatei
        '
        Me.lbArbeitsdatei.BackColor = System.Drawing.Color.Red
        Me.lbArbeitsdatei.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lbArbeitsdatei.ForeColor = System.Drawing.Color.White
        Me.lbArbeitsdatei.Location = New System.Drawing.Point(0, 16)
        Me.lbArbeitsdatei.Name = "lbArbeitsdatei"
        Me.lbArbeitsdatei.Size = New System.Drawing.Size(320, 26)
        Me.lbArbeitsdatei.Text = "Arbeitsdatei noch vorhanden!"
        Me.lbArbeitsdatei.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbArbeitsdatei.Visible = False
        '
        'tmrAkku_und_Speicher
        '
        Me.tmrAkku_und_Speicher.Interval = 20000
        '
        'ImageList_Korrekturmodus
        '
        Me.ImageList_Korrekturmodus.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.ImageList_Korrekturmodus.Images.Add(CType(resources.GetObject("ImageList_Korrekturmodus.Images"), System.Drawing.Image))
        Me.ImageList_Korrekturmodus.ImageSize = New System.Drawing.Size(320, 240)
        '
        'pnlProjektverwaltung
        '
        Me.pnlProjektverwaltung.BackColor = System.Drawing.Color.Silver
        Me.pnlProjektverwaltung.Controls.Add(Me.cmdSchließen)
        Me.pnlProjektverwaltung.Controls.Add(Me.cmdProjekt_umbenennen)
        Me.pnlProjektverwaltung.Controls.Add(Me.GridProjekte)
        Me.pnlProjektverwaltung.Controls.Add(Me.cmdSpeichern)
        Me.pnlProjektverwaltung.Controls.Add(Me.cmdProjekt_Info)
        Me.pnlProjektverwaltung.Controls.Add(Me.cmdProjekt_löschen)
        Me.pnlProjektverwaltung.Controls.Add(Me.cmdProjekt_öffnen)
        Me.pnlProjektverwaltung.Controls.Add(Me.cmdProjekt_neu)
        Me.pnlProjektverwaltung.Controls.Add(Me.cmbAuftragsnr_Dateiname)
        Me.pnlProjektverwaltung.Controls.Add(Me.cmdAuftragsnr_Abbrechen)
        Me.pnlProjektverwaltung.Controls.Add(Me.lbArbeitsdatei)
        Me.pnlProjektverwaltung.Controls.Add(Me.DetailView1)
        Me.pnlProjektverwaltung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProjektverwaltung.Location = New System.Drawing.Point(0, 0)
        Me.pnlProjektverwaltung.Name = "pnlProjektverwaltung"
        Me.pnlProjektverwaltung.Size = New System.Drawing.Size(320, 237)
        '
        'cmdSchließen
        '
        Me.cmdSchließen.BackColor = System.Drawing.Color.Silver
        Me.cmdSchließen.BorderColor = System.Drawing.Color.Black
        Me.cmdSchließen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedWhite
        Me.cmdSchließen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSchließen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSchließen.ForeColor = System.Drawing.Color.Black
        Me.cmdSchließen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdSchließen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdSchließen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdSchließen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdSchließen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdSchließen.ImageDefault = CType(resources.GetObject("cmdSchließen.ImageDefault"), System.Drawing.Image)
        Me.cmdSchließen.ImageVgaDefault = CType(resources.GetObject("cmdSchließen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdSchließen.Location = New System.Drawing.Point(199, 208)
        Me.cmdSchließen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdSchließen.Name = "cmdSchließen"
        Me.cmdSchließen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdSchließen.Rechtsklick_möglich = False
        Me.cmdSchließen.Size = New System.Drawing.Size(118, 29)
        Me.cmdSchließen.TabIndex = 56
        Me.cmdSchließen.Text = "Schließen"
        Me.cmdSchließen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdSchließen.TextLocation = New System.Drawing.Point(30, -1)
        Me.cmdSchließen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdProjekt_umbenennen
        '
        Me.cmdProjekt_umbenennen.BackColor = System.Drawing.Color.Silver
        Me.cmdProjekt_umbenennen.BorderColor = System.Drawing.Color.Black
        Me.cmdProjekt_umbenennen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedWhite
        Me.cmdProjekt_umbenennen.Enabled = False
        Me.cmdProjekt_umbenennen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdProjekt_umbenennen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdProjekt_umbenennen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdProjekt_umbenennen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdProjekt_umbenennen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdProjekt_umbenennen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Bearbeiten
        Me.cmdProjekt_umbenennen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdProjekt_umbenennen.ImageDefault = CType(resources.GetObject("cmdProjekt_umbenennen.ImageDefault"), System.Drawing.Image)
        Me.cmdProjekt_umbenennen.ImageVgaDefault = CType(resources.GetObject("cmdProjekt_umbenennen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdProjekt_umbenennen.Location = New System.Drawing.Point(199, 163)
        Me.cmdProjekt_umbenennen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdProjekt_umbenennen.Name = "cmdProjekt_umbenennen"
        Me.cmdProjekt_umbenennen.Rechtsklick_möglich = False
        Me.cmdProjekt_umbenennen.Size = New System.Drawing.Size(118, 29)
        Me.cmdProjekt_umbenennen.TabIndex = 55
        Me.cmdProjekt_umbenennen.Text = "[u]mbenennen"
        Me.cmdProjekt_umbenennen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdProjekt_umbenennen.TextLocation = New System.Drawing.Point(30, -1)
        Me.cmdProjekt_umbenennen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'GridProjekte
        '
        Me.GridProjekte.AllowResize = False
        Me.GridProjekte.AlternatingBackColor = System.Drawing.Color.White
        Me.GridProjekte.AutoFocusOnClick = True
        Me.GridProjekte.BackColor = System.Drawing.Color.White
        Me.GridProjekte.BackgroundColor = System.Drawing.Color.White
        Me.GridProjekte.Columns.Add(Me.Column1)
        Me.GridProjekte.Columns.Add(Me.Column4)
        Me.GridProjekte.Columns.Add(Me.Column5)
        Me.GridProjekte.Controls.Add(Me.VScrollBar1)
        Me.GridProjekte.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.GridProjekte.FullRowSelect = True
        Me.GridProjekte.GridLineColor = System.Drawing.Color.Silver
        Me.GridProjekte.HeaderBackColor = System.Drawing.Color.WhiteSmoke
        Me.GridProjekte.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GridProjekte.HeaderForeColor = System.Drawing.Color.Black
        Me.GridProjekte.HeaderVistaStyle = True
        Me.GridProjekte.KeyNavigation = True
        Me.GridProjekte.Location = New System.Drawing.Point(3, 23)
        Me.GridProjekte.Name = "GridProjekte"
        Me.GridProjekte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(16, New String() {"False", "123", "01.01.2011"}))
        Me.GridProjekte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(16, New String() {"True", "TEST", "02.02.2012"}))
        Me.GridProjekte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(16, New String() {"False", "123456789", "03.03.2012"}))
        Me.GridProjekte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(16, New String(-1) {}))
        Me.GridProjekte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridProjekte.SelectionBackColor = System.Drawing.Color.LightSteelBlue
        Me.GridProjekte.SelectionForeColor = System.Drawing.Color.Transparent
        Me.GridProjekte.Size = New System.Drawing.Size(190, 169)
        Me.GridProjekte.Styles.Add(Me.Style2)
        Me.GridProjekte.TabIndex = 50
        Me.GridProjekte.TouchScrolling = True
        Me.GridProjekte.VScrollBar = Me.VScrollBar1
        '
        'Column1
        '
        Me.Column1.Alignment = Renvaren.Controls.SmartGrid.Alignment.Left
        Me.Column1.CellEdit = Renvaren.Controls.SmartGrid.CellEditType.CheckBox
        Me.Column1.EditMode = Renvaren.Controls.SmartGrid.EditMode.DontCheckNavKeys
        Me.Column1.MinimumWidth = 0
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 0
        '
        'Column4
        '
        Me.Column4.Alignment = Renvaren.Controls.SmartGrid.Alignment.Center
        Me.Column4.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.ColumnsFillAvailableSpace
        Me.Column4.HeaderText = "Projekt"
        Me.Column4.Name = "Column4"
        Me.Column4.SelectionStyle = "Style1"
        Me.Column4.Style = "Style1"
        Me.Column4.Width = 97
        '
        'Column5
        '
        Me.Column5.Alignment = Renvaren.Controls.SmartGrid.Alignment.Left
        Me.Column5.HeaderText = "Änd.-Datum"
        Me.Column5.MinimumWidth = 80
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 80
        '
        'VScrollBar1
        '
        Me.VScrollBar1.BackColor = System.Drawing.Color.Silver
        Me.VScrollBar1.DownButton = Me.ScrollBarButton1
        Me.VScrollBar1.ExtensionWidth = 12
        Me.VScrollBar1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.VScrollBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.VScrollBar1.LargeChange = 0
        Me.VScrollBar1.Location = New System.Drawing.Point(178, 0)
        Me.VScrollBar1.Maximum = 0
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(12, 169)
        Me.VScrollBar1.SmallChange = 0
        Me.VScrollBar1.TabIndex = 78
        Me.VScrollBar1.TabStop = False
        Me.VScrollBar1.Thumb = Me.ScrollBarThumb1
        Me.VScrollBar1.UpButton = Me.ScrollBarButton1
        '
        'ScrollBarButton1
        '
        Me.ScrollBarButton1.Color = System.Drawing.Color.Silver
        '
        'ScrollBarThumb1
        '
        Me.ScrollBarThumb1.Color = System.Drawing.Color.Silver
        '
        'Style2
        '
        Me.Style2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Style2.Name = "Style2"
        '
        'cmdSpeichern
        '
        Me.cmdSpeichern.BackColor = System.Drawing.Color.Silver
        Me.cmdSpeichern.BorderColor = System.Drawing.Color.Black
        Me.cmdSpeichern.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedWhite
        Me.cmdSpeichern.Enabled = False
        Me.cmdSpeichern.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSpeichern.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSpeichern.ForeColor = System.Drawing.Color.Black
        Me.cmdSpeichern.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdSpeichern.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdSpeichern.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdSpeichern.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdSpeichern.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdSpeichern.ImageDefault = CType(resources.GetObject("cmdSpeichern.ImageDefault"), System.Drawing.Image)
        Me.cmdSpeichern.ImageVgaDefault = CType(resources.GetObject("cmdSpeichern.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdSpeichern.Location = New System.Drawing.Point(133, 208)
        Me.cmdSpeichern.Name = "cmdSpeichern"
        Me.cmdSpeichern.PressedForeColor = System.Drawing.Color.Black
        Me.cmdSpeichern.Rechtsklick_möglich = False
        Me.cmdSpeichern.Size = New System.Drawing.Size(89, 29)
        Me.cmdSpeichern.TabIndex = 76
        Me.cmdSpeichern.Text = "Speichern"
        Me.cmdSpeichern.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdSpeichern.Visible = False
        Me.cmdSpeichern.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdProjekt_Info
        '
        Me.cmdProjekt_Info.BackColor = System.Drawing.Color.Silver
        Me.cmdProjekt_Info.BorderColor = System.Drawing.Color.Black
        Me.cmdProjekt_Info.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedWhite
        Me.cmdProjekt_Info.Enabled = False
        Me.cmdProjekt_Info.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdProjekt_Info.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdProjekt_Info.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdProjekt_Info.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdProjekt_Info.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdProjekt_Info.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Info
        Me.cmdProjekt_Info.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdProjekt_Info.ImageDefault = CType(resources.GetObject("cmdProjekt_Info.ImageDefault"), System.Drawing.Image)
        Me.cmdProjekt_Info.ImageVgaDefault = CType(resources.GetObject("cmdProjekt_Info.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdProjekt_Info.Location = New System.Drawing.Point(199, 93)
        Me.cmdProjekt_Info.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdProjekt_Info.Name = "cmdProjekt_Info"
        Me.cmdProjekt_Info.Rechtsklick_möglich = False
        Me.cmdProjekt_Info.Size = New System.Drawing.Size(118, 29)
        Me.cmdProjekt_Info.TabIndex = 53
        Me.cmdProjekt_Info.Text = "[I]nfo"
        Me.cmdProjekt_Info.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdProjekt_Info.TextLocation = New System.Drawing.Point(30, -1)
        Me.cmdProjekt_Info.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdProjekt_löschen
        '
        Me.cmdProjekt_löschen.BackColor = System.Drawing.Color.Silver
        Me.cmdProjekt_löschen.BorderColor = System.Drawing.Color.Black
        Me.cmdProjekt_löschen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedWhite
        Me.cmdProjekt_löschen.Enabled = False
        Me.cmdProjekt_löschen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdProjekt_löschen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdProjekt_löschen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdProjekt_löschen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdProjekt_löschen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdProjekt_löschen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
        Me.cmdProjekt_löschen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdProjekt_löschen.ImageDefault = CType(resources.GetObject("cmdProjekt_löschen.ImageDefault"), System.Drawing.Image)
        Me.cmdProjekt_löschen.ImageVgaDefault = CType(resources.GetObject("cmdProjekt_löschen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdProjekt_löschen.Location = New System.Drawing.Point(199, 128)
        Me.cmdProjekt_löschen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdProjekt_löschen.Name = "cmdProjekt_löschen"
        Me.cmdProjekt_löschen.Rechtsklick_möglich = False
        Me.cmdProjekt_löschen.Size = New System.Drawing.Size(118, 29)
        Me.cmdProjekt_löschen.TabIndex = 54
        Me.cmdProjekt_löschen.Text = "[l]öschen"
        Me.cmdProjekt_löschen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdProjekt_löschen.TextLocation = New System.Drawing.Point(30, -1)
        Me.cmdProjekt_löschen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdProjekt_öffnen
        '
        Me.cmdProjekt_öffnen.BackColor = System.Drawing.Color.Silver
        Me.cmdProjekt_öffnen.BorderColor = System.Drawing.Color.Black
        Me.cmdProjekt_öffnen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedWhite
        Me.cmdProjekt_öffnen.Enabled = False
        Me.cmdProjekt_öffnen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdProjekt_öffnen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdProjekt_öffnen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdProjekt_öffnen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdProjekt_öffnen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdProjekt_öffnen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Ordner
        Me.cmdProjekt_öffnen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdProjekt_öffnen.ImageDefault = CType(resources.GetObject("cmdProjekt_öffnen.ImageDefault"), System.Drawing.Image)
        Me.cmdProjekt_öffnen.ImageVgaDefault = CType(resources.GetObject("cmdProjekt_öffnen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdProjekt_öffnen.Location = New System.Drawing.Point(199, 58)
        Me.cmdProjekt_öffnen.MaxStretchImageSize = New System.Drawing.Size(26, 26)
        Me.cmdProjekt_öffnen.Name = "cmdProjekt_öffnen"
        Me.cmdProjekt_öffnen.Rechtsklick_möglich = False
        Me.cmdProjekt_öffnen.Size = New System.Drawing.Size(118, 29)
        Me.cmdProjekt_öffnen.StretchImage = True
        Me.cmdProjekt_öffnen.TabIndex = 52
        Me.cmdProjekt_öffnen.Text = "[o]effnen"
        Me.cmdProjekt_öffnen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdProjekt_öffnen.TextLocation = New System.Drawing.Point(30, -1)
        Me.cmdProjekt_öffnen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdProjekt_neu
        '
        Me.cmdProjekt_neu.BackColor = System.Drawing.Color.Silver
        Me.cmdProjekt_neu.BorderColor = System.Drawing.Color.Black
        Me.cmdProjekt_neu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedWhite
        Me.cmdProjekt_neu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdProjekt_neu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdProjekt_neu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdProjekt_neu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdProjekt_neu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdProjekt_neu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdProjekt_neu.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdProjekt_neu.ImageDefault = CType(resources.GetObject("cmdProjekt_neu.ImageDefault"), System.Drawing.Image)
        Me.cmdProjekt_neu.ImageVgaDefault = CType(resources.GetObject("cmdProjekt_neu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdProjekt_neu.Location = New System.Drawing.Point(199, 23)
        Me.cmdProjekt_neu.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdProjekt_neu.Name = "cmdProjekt_neu"
        Me.cmdProjekt_neu.Rechtsklick_möglich = False
        Me.cmdProjekt_neu.Size = New System.Drawing.Size(118, 29)
        Me.cmdProjekt_neu.TabIndex = 51
        Me.cmdProjekt_neu.Text = "[n]eu"
        Me.cmdProjekt_neu.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdProjekt_neu.TextLocation = New System.Drawing.Point(30, -1)
        Me.cmdProjekt_neu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.Horizontal)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel1)
        Me.DetailView1.Items.Add(Me.HeaderTitel2)
        Me.DetailView1.Items.Add(Me.itmArbeitsdatei)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(320, 237)
        Me.DetailView1.TabIndex = 63
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'HeaderTitel1
        '
        Me.HeaderTitel1.Enabled = False
        Me.HeaderTitel1.Height = 0
        Me.HeaderTitel1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel1.Label = "Projekte verwalten"
        Me.HeaderTitel1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderTitel1.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel1.Name = "HeaderTitel1"
        Me.HeaderTitel1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.TitleBar
        '
        'HeaderTitel2
        '
        Me.HeaderTitel2.Enabled = False
        Me.HeaderTitel2.Height = 0
        Me.HeaderTitel2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel2.Label = "Projekt 0 von 0"
        Me.HeaderTitel2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderTitel2.Name = "HeaderTitel2"
        Me.HeaderTitel2.NewLine = False
        Me.HeaderTitel2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.TitleBar
        '
        'itmArbeitsdatei
        '
        Me.itmArbeitsdatei.Enabled = False
        Me.itmArbeitsdatei.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmArbeitsdatei.LabelHeight = 76
        Me.itmArbeitsdatei.Name = "itmArbeitsdatei"
        Me.itmArbeitsdatei.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.TitleBar
        Me.itmArbeitsdatei.Text = "Arbeitsdatei speichern als:"
        Me.itmArbeitsdatei.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmArbeitsdatei.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'ImageList_Speichern_Titelleiste
        '
        Me.ImageList_Speichern_Titelleiste.Images.Clear()
        Me.ImageList_Speichern_Titelleiste.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList_Speichern_Titelleiste.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList_Speichern_Titelleiste.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        '
        'tmrDemo
        '
        Me.tmrDemo.Interval = 300000
        '
        'tmrGeo8_Austausch
        '
        Me.tmrGeo8_Austausch.Interval = 500
        '
        'tmrSekündlich
        '
        Me.tmrSekündlich.Interval = 1000
        '
        'CtrlMenü1
        '
        Me.CtrlMenü1.BackColor = System.Drawing.Color.Silver
        Me.CtrlMenü1.ForeColor = System.Drawing.Color.Black
        Me.CtrlMenü1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlMenü1.Name = "CtrlMenü1"
        Me.CtrlMenü1.Size = New System.Drawing.Size(240, 32)
        Me.CtrlMenü1.TabIndex = 0
        '
        'DetailView2
        '
        Me.DetailView2.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView2.Enabled = False
        Me.DetailView2.EnableDesignTimeCustomItems = True
        Me.DetailView2.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.WhiteSmoke, Renvaren.Controls.DetailView.FillDirection.Horizontal)
        Me.DetailView2.GradientColor_erzwingen = False
        Me.DetailView2.Items.Add(Me.Item1)
        Me.DetailView2.Items.Add(Me.ItemPunktanzahl)
        Me.DetailView2.Items.Add(Me.ItemLST)
        Me.DetailView2.Items.Add(Me.ItemHST_Hochformat)
        Me.DetailView2.Items.Add(Me.ItemProjektname)
        Me.DetailView2.Items.Add(Me.ItemHST)
        Me.DetailView2.Location = New System.Drawing.Point(0, 0)
        Me.DetailView2.Name = "DetailView2"
        Me.DetailView2.SeparatorWidth = 0
        Me.DetailView2.Size = New System.Drawing.Size(320, 237)
        Me.DetailView2.TabIndex = 52
        Me.DetailView2.TabStop = False
        Me.DetailView2.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 214
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'ItemPunktanzahl
        '
        Me.ItemPunktanzahl.Height = 12
        Me.ItemPunktanzahl.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPunktanzahl.ItemWidth = 180
        Me.ItemPunktanzahl.Label = "Punkte:"
        Me.ItemPunktanzahl.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.ItemPunktanzahl.LabelFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.ItemPunktanzahl.LabelWidth = 45
        Me.ItemPunktanzahl.Name = "ItemPunktanzahl"
        Me.ItemPunktanzahl.Text = "12345"
        Me.ItemPunktanzahl.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemLST
        '
        Me.ItemLST.Height = 12
        Me.ItemLST.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemLST.ItemWidth = 90
        Me.ItemLST.Label = "LST:"
        Me.ItemLST.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.ItemLST.LabelFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.ItemLST.LabelWidth = 30
        Me.ItemLST.Name = "ItemLST"
        Me.ItemLST.NewLine = False
        Me.ItemLST.Text = "123..."
        Me.ItemLST.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemHST_Hochformat
        '
        Me.ItemHST_Hochformat.Height = 12
        Me.ItemHST_Hochformat.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemHST_Hochformat.Label = "HST:"
        Me.ItemHST_Hochformat.LabelFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.ItemHST_Hochformat.LabelWidth = 30
        Me.ItemHST_Hochformat.Name = "ItemHST_Hochformat"
        Me.ItemHST_Hochformat.NewLine = False
        Me.ItemHST_Hochformat.Text = "123"
        Me.ItemHST_Hochformat.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.ItemHST_Hochformat.Visible = False
        '
        'ItemProjektname
        '
        Me.ItemProjektname.Height = 12
        Me.ItemProjektname.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemProjektname.ItemWidth = 180
        Me.ItemProjektname.Label = "Projekt:"
        Me.ItemProjektname.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.ItemProjektname.LabelFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.ItemProjektname.LabelWidth = 45
        Me.ItemProjektname.Name = "ItemProjektname"
        Me.ItemProjektname.Text = "punkte_hb_alt (.M01)"
        Me.ItemProjektname.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemHST
        '
        Me.ItemHST.Height = 12
        Me.ItemHST.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemHST.ItemWidth = 90
        Me.ItemHST.Label = "HST:"
        Me.ItemHST.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.ItemHST.LabelFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.ItemHST.LabelWidth = 30
        Me.ItemHST.Name = "ItemHST"
        Me.ItemHST.NewLine = False
        Me.ItemHST.Text = "456"
        Me.ItemHST.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'ImageList_Speichern_Titelleiste32
        '
        Me.ImageList_Speichern_Titelleiste32.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList_Speichern_Titelleiste32.Images.Clear()
        Me.ImageList_Speichern_Titelleiste32.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList_Speichern_Titelleiste32.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageList_Speichern_Titelleiste32.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        '
        'ImageListGPS64
        '
        Me.ImageListGPS64.ImageSize = New System.Drawing.Size(64, 64)
        Me.ImageListGPS64.Images.Clear()
        Me.ImageListGPS64.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.ImageListGPS64.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.ImageListGPS64.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        Me.ImageListGPS64.Images.Add(CType(resources.GetObject("resource9"), System.Drawing.Image))
        Me.ImageListGPS64.Images.Add(CType(resources.GetObject("resource10"), System.Drawing.Image))
        Me.ImageListGPS64.Images.Add(CType(resources.GetObject("resource11"), System.Drawing.Image))
        '
        'cmdGPS_Position
        '
        Me.cmdGPS_Position.BackColor = System.Drawing.Color.Silver
        Me.cmdGPS_Position.BorderColor = System.Drawing.Color.Black
        Me.cmdGPS_Position.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedWhite
        Me.cmdGPS_Position.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdGPS_Position.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdGPS_Position.ForeColor = System.Drawing.Color.Black
        Me.cmdGPS_Position.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGPS_Position.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdGPS_Position.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGPS_Position.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdGPS_Position.Location = New System.Drawing.Point(255, 218)
        Me.cmdGPS_Position.MaxStretchImageSize = New System.Drawing.Size(20, 20)
        Me.cmdGPS_Position.Name = "cmdGPS_Position"
        Me.cmdGPS_Position.PressedForeColor = System.Drawing.Color.Black
        Me.cmdGPS_Position.Rechtsklick_möglich = False
        Me.cmdGPS_Position.Size = New System.Drawing.Size(20, 20)
        Me.cmdGPS_Position.StretchImage = True
        Me.cmdGPS_Position.TabIndex = 78
        Me.cmdGPS_Position.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdGPS_Position.Visible = False
        Me.cmdGPS_Position.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 237)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlProjektverwaltung)
        Me.Controls.Add(Me.CtrlMenü1)
        Me.Controls.Add(Me.cmdGPS_Position)
        Me.Controls.Add(Me.BatteryLife1)
        Me.Controls.Add(Me.DetailView2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        CType(Me.cmdAuftragsnr_Abbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageList_Korrekturmodus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProjektverwaltung.ResumeLayout(False)
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdProjekt_umbenennen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridProjekte.ResumeLayout(False)
        CType(Me.cmdSpeichern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdProjekt_Info, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdProjekt_löschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdProjekt_öffnen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdProjekt_neu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdGPS_Position, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
