<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLinienerfassung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLinienerfassung))
        Me.DetailView_MideVo1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNRAnschluss = New ItemTextBox_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNRAbschluss = New ItemTextBox_MideVo()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.chkParallel = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.txtParallel = New ItemNumeric_MideVo()
        Me.HeaderMeter = New Renvaren.Controls.DetailView.Item()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdLinieHinzu = New MideVo_Controls.ImageButton_MideVo()
        Me.Grid_Linienarten = New Renvaren.Controls.SmartGrid.SmartGrid()
        Me.Aktiv = New Renvaren.Controls.SmartGrid.Column()
        Me.Linienart = New Renvaren.Controls.SmartGrid.Column()
        Me.StyleTitel = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleText = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleText_Zentriert = New Renvaren.Controls.SmartGrid.Style()
        Me.cmdLinieLöschen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdPNRAnschluss = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdPNRAbschluss = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAGBogenfunktion = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAGLinienfunktion = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAlsStandard = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAktiveParalleleÄndern = New MideVo_Controls.ImageButton_MideVo()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLinieHinzu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLinieLöschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdPNRAnschluss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdPNRAbschluss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAGBogenfunktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAGLinienfunktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAlsStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAktiveParalleleÄndern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView_MideVo1
        '
        Me.DetailView_MideVo1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView_MideVo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView_MideVo1.EnableDesignTimeCustomItems = True
        Me.DetailView_MideVo1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.TopToBottom)
        Me.DetailView_MideVo1.GradientColor_erzwingen = False
        Me.DetailView_MideVo1.Items.Add(Me.HeaderTitel)
        Me.DetailView_MideVo1.Items.Add(Me.Item1)
        Me.DetailView_MideVo1.Items.Add(Me.Item7)
        Me.DetailView_MideVo1.Items.Add(Me.txtPNRAnschluss)
        Me.DetailView_MideVo1.Items.Add(Me.Item2)
        Me.DetailView_MideVo1.Items.Add(Me.txtPNRAbschluss)
        Me.DetailView_MideVo1.Items.Add(Me.Item3)
        Me.DetailView_MideVo1.Items.Add(Me.chkParallel)
        Me.DetailView_MideVo1.Items.Add(Me.Item4)
        Me.DetailView_MideVo1.Items.Add(Me.txtParallel)
        Me.DetailView_MideVo1.Items.Add(Me.HeaderMeter)
        Me.DetailView_MideVo1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView_MideVo1.Name = "DetailView_MideVo1"
        Me.DetailView_MideVo1.ScrollbarWidth = 0
        Me.DetailView_MideVo1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView_MideVo1.TabIndex = 100
        Me.DetailView_MideVo1.TabStop = False
        Me.DetailView_MideVo1.UseGradient = True
        '
        'HeaderTitel
        '
        Me.HeaderTitel.Enabled = False
        Me.HeaderTitel.Height = 0
        Me.HeaderTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel.Label = "Linienverwaltung"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.NonInteractive
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 38
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 40
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item7.LabelWidth = 152
        Me.Item7.Name = "Item7"
        Me.Item7.Text = "Funktion:"
        '
        'txtPNRAnschluss
        '
        Me.txtPNRAnschluss.Beschreibung_OnScreen_Tastatur = "PNR Anschlusspunkt:"
        Me.txtPNRAnschluss.Disto_unterstützt = False
        Me.txtPNRAnschluss.ist_PNR_Feld = True
        Me.txtPNRAnschluss.Label = " "
        Me.txtPNRAnschluss.LabelDrawShortcuts = True
        Me.txtPNRAnschluss.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNRAnschluss.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNRAnschluss.LabelWidth = 210
        Me.txtPNRAnschluss.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtPNRAnschluss.MaxLength = 16
        Me.txtPNRAnschluss.Name = "txtPNRAnschluss"
        Me.txtPNRAnschluss.PNR_AltNeu_Einfärbung = False
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 12
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'txtPNRAbschluss
        '
        Me.txtPNRAbschluss.Beschreibung_OnScreen_Tastatur = "PNR Abschlusspunkt:"
        Me.txtPNRAbschluss.Disto_unterstützt = False
        Me.txtPNRAbschluss.ist_PNR_Feld = True
        Me.txtPNRAbschluss.Label = " "
        Me.txtPNRAbschluss.LabelDrawShortcuts = True
        Me.txtPNRAbschluss.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNRAbschluss.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNRAbschluss.LabelWidth = 210
        Me.txtPNRAbschluss.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtPNRAbschluss.MaxLength = 16
        Me.txtPNRAbschluss.Name = "txtPNRAbschluss"
        Me.txtPNRAbschluss.PNR_AltNeu_Einfärbung = False
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 22
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'chkParallel
        '
        Me.chkParallel.FitToHeight = True
        Me.chkParallel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.chkParallel.Label = " "
        Me.chkParallel.LabelWidth = 140
        Me.chkParallel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.chkParallel.Name = "chkParallel"
        Me.chkParallel.Text = "Parallele zeichnen"
        Me.chkParallel.ThreeState = False
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 4
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'txtParallel
        '
        Me.txtParallel.Beschreibung_OnScreen_Tastatur = ""
        Me.txtParallel.DecimalPlaces = 2
        Me.txtParallel.Disto_unterstützt = True
        Me.txtParallel.Enabled = False
        Me.txtParallel.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtParallel.ItemWidth = 285
        Me.txtParallel.Label = "Abstand:"
        Me.txtParallel.LabelDrawShortcuts = True
        Me.txtParallel.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtParallel.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtParallel.LabelWidth = 210
        Me.txtParallel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtParallel.Maximum = New Decimal(New Integer() {9999, 0, 0, 131072})
        Me.txtParallel.Minimum = New Decimal(New Integer() {9999, 0, 0, -2147352576})
        Me.txtParallel.Name = "txtParallel"
        Me.txtParallel.NoneText = ""
        Me.txtParallel.NumericValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.txtParallel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtParallel.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.txtParallel.UpDownWidth = 0
        '
        'HeaderMeter
        '
        Me.HeaderMeter.Enabled = False
        Me.HeaderMeter.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderMeter.LabelHeight = 0
        Me.HeaderMeter.Name = "HeaderMeter"
        Me.HeaderMeter.NewLine = False
        Me.HeaderMeter.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.NonInteractive
        Me.HeaderMeter.Text = "m"
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.LeftCenter
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(223, 208)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(94, 29)
        Me.cmdAbbrechen.TabIndex = 3
        Me.cmdAbbrechen.TabStop = False
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.Center
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.LeftCenter
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(123, 208)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(94, 29)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.TabStop = False
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdLinieHinzu
        '
        Me.cmdLinieHinzu.BackColor = System.Drawing.Color.Silver
        Me.cmdLinieHinzu.BorderColor = System.Drawing.Color.Black
        Me.cmdLinieHinzu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdLinieHinzu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLinieHinzu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLinieHinzu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdLinieHinzu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdLinieHinzu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdLinieHinzu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdLinieHinzu.ImageDefault = CType(resources.GetObject("cmdLinieHinzu.ImageDefault"), System.Drawing.Image)
        Me.cmdLinieHinzu.ImageVgaDefault = CType(resources.GetObject("cmdLinieHinzu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLinieHinzu.Location = New System.Drawing.Point(3, 20)
        Me.cmdLinieHinzu.MaxStretchImageSize = New System.Drawing.Size(20, 20)
        Me.cmdLinieHinzu.Name = "cmdLinieHinzu"
        Me.cmdLinieHinzu.Rechtsklick_möglich = False
        Me.cmdLinieHinzu.Size = New System.Drawing.Size(65, 24)
        Me.cmdLinieHinzu.StretchImage = True
        Me.cmdLinieHinzu.TabIndex = 1
        Me.cmdLinieHinzu.TabStop = False
        Me.cmdLinieHinzu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Grid_Linienarten
        '
        Me.Grid_Linienarten.BackgroundColor = System.Drawing.Color.White
        Me.Grid_Linienarten.ColumnHeadersVisible = False
        Me.Grid_Linienarten.Columns.Add(Me.Aktiv)
        Me.Grid_Linienarten.Columns.Add(Me.Linienart)
        Me.Grid_Linienarten.FullRowSelect = True
        Me.Grid_Linienarten.HeaderVistaStyle = True
        Me.Grid_Linienarten.Location = New System.Drawing.Point(3, 50)
        Me.Grid_Linienarten.Name = "Grid_Linienarten"
        Me.Grid_Linienarten.RowHeight = 20
        Me.Grid_Linienarten.Rows.Add(New Renvaren.Controls.SmartGrid.Row(20, New String() {"1", "99-Fahrbahnrand"}))
        Me.Grid_Linienarten.SelectionVistaStyle = True
        Me.Grid_Linienarten.Size = New System.Drawing.Size(140, 152)
        Me.Grid_Linienarten.Styles.Add(Me.StyleTitel)
        Me.Grid_Linienarten.Styles.Add(Me.StyleText)
        Me.Grid_Linienarten.Styles.Add(Me.StyleText_Zentriert)
        Me.Grid_Linienarten.TabIndex = 0
        Me.Grid_Linienarten.TabStop = False
        Me.Grid_Linienarten.TouchScrolling = True
        '
        'Aktiv
        '
        Me.Aktiv.Alignment = Renvaren.Controls.SmartGrid.Alignment.TopLeft
        Me.Aktiv.AlternatingStyle = "StyleHinweis"
        Me.Aktiv.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.Aktiv.CellEdit = Renvaren.Controls.SmartGrid.CellEditType.Always
        Me.Aktiv.EditMode = Renvaren.Controls.SmartGrid.EditMode.OnSelect
        Me.Aktiv.HeaderStyle = "StyleTitel"
        Me.Aktiv.MinimumWidth = 25
        Me.Aktiv.Name = "Aktiv"
        Me.Aktiv.SelectionStyle = "StyleHinweis"
        Me.Aktiv.Style = "StyleHinweis"
        Me.Aktiv.Width = 25
        '
        'Linienart
        '
        Me.Linienart.AlternatingStyle = "StyleText"
        Me.Linienart.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.[Fill]
        Me.Linienart.HeaderStyle = "StyleTitel"
        Me.Linienart.HeaderText = "Linienart"
        Me.Linienart.MinimumWidth = 45
        Me.Linienart.Name = "Linienart"
        Me.Linienart.SelectionStyle = "StyleText"
        Me.Linienart.Style = "StyleText"
        Me.Linienart.Width = 113
        '
        'StyleTitel
        '
        Me.StyleTitel.AutoTransparent = True
        Me.StyleTitel.DisabledColor = System.Drawing.Color.Silver
        Me.StyleTitel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StyleTitel.Name = "StyleTitel"
        Me.StyleTitel.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.TopLeft
        '
        'StyleText
        '
        Me.StyleText.AutoTransparent = True
        Me.StyleText.DisabledColor = System.Drawing.Color.Silver
        Me.StyleText.Name = "StyleText"
        Me.StyleText.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'StyleText_Zentriert
        '
        Me.StyleText_Zentriert.AutoTransparent = True
        Me.StyleText_Zentriert.DisabledColor = System.Drawing.Color.Silver
        Me.StyleText_Zentriert.ImagePosition = Renvaren.Controls.SmartGrid.ImagePosition.RightOfText
        Me.StyleText_Zentriert.Name = "StyleText_Zentriert"
        Me.StyleText_Zentriert.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.TopLeft
        '
        'cmdLinieLöschen
        '
        Me.cmdLinieLöschen.BackColor = System.Drawing.Color.Silver
        Me.cmdLinieLöschen.BorderColor = System.Drawing.Color.Black
        Me.cmdLinieLöschen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdLinieLöschen.Enabled = False
        Me.cmdLinieLöschen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLinieLöschen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLinieLöschen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdLinieLöschen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdLinieLöschen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdLinieLöschen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
        Me.cmdLinieLöschen.ImageDefault = CType(resources.GetObject("cmdLinieLöschen.ImageDefault"), System.Drawing.Image)
        Me.cmdLinieLöschen.ImageVgaDefault = CType(resources.GetObject("cmdLinieLöschen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLinieLöschen.Location = New System.Drawing.Point(78, 20)
        Me.cmdLinieLöschen.MaxStretchImageSize = New System.Drawing.Size(20, 20)
        Me.cmdLinieLöschen.Name = "cmdLinieLöschen"
        Me.cmdLinieLöschen.Rechtsklick_möglich = False
        Me.cmdLinieLöschen.Size = New System.Drawing.Size(65, 24)
        Me.cmdLinieLöschen.StretchImage = True
        Me.cmdLinieLöschen.TabIndex = 101
        Me.cmdLinieLöschen.TabStop = False
        Me.cmdLinieLöschen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdPNRAnschluss
        '
        Me.cmdPNRAnschluss.BackColor = System.Drawing.Color.Silver
        Me.cmdPNRAnschluss.BorderColor = System.Drawing.Color.Black
        Me.cmdPNRAnschluss.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdPNRAnschluss.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdPNRAnschluss.Enabled = False
        Me.cmdPNRAnschluss.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdPNRAnschluss.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmdPNRAnschluss.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdPNRAnschluss.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdPNRAnschluss.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdPNRAnschluss.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdPNRAnschluss.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdPNRAnschluss.Location = New System.Drawing.Point(149, 88)
        Me.cmdPNRAnschluss.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdPNRAnschluss.Name = "cmdPNRAnschluss"
        Me.cmdPNRAnschluss.PressedBackColor = System.Drawing.Color.DarkOrange
        Me.cmdPNRAnschluss.PressedBorderColor = System.Drawing.Color.Peru
        Me.cmdPNRAnschluss.PressedForeColor = System.Drawing.Color.White
        Me.cmdPNRAnschluss.Rechtsklick_möglich = False
        Me.cmdPNRAnschluss.Size = New System.Drawing.Size(64, 24)
        Me.cmdPNRAnschluss.StretchImage = True
        Me.cmdPNRAnschluss.TabIndex = 122
        Me.cmdPNRAnschluss.TabStop = False
        Me.cmdPNRAnschluss.Text = "Anschluss"
        Me.cmdPNRAnschluss.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdPNRAbschluss
        '
        Me.cmdPNRAbschluss.BackColor = System.Drawing.Color.Silver
        Me.cmdPNRAbschluss.BorderColor = System.Drawing.Color.Black
        Me.cmdPNRAbschluss.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdPNRAbschluss.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdPNRAbschluss.Enabled = False
        Me.cmdPNRAbschluss.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdPNRAbschluss.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmdPNRAbschluss.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdPNRAbschluss.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdPNRAbschluss.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdPNRAbschluss.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdPNRAbschluss.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdPNRAbschluss.Location = New System.Drawing.Point(149, 118)
        Me.cmdPNRAbschluss.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdPNRAbschluss.Name = "cmdPNRAbschluss"
        Me.cmdPNRAbschluss.PressedBackColor = System.Drawing.Color.DarkOrange
        Me.cmdPNRAbschluss.PressedBorderColor = System.Drawing.Color.Peru
        Me.cmdPNRAbschluss.PressedForeColor = System.Drawing.Color.White
        Me.cmdPNRAbschluss.Rechtsklick_möglich = False
        Me.cmdPNRAbschluss.Size = New System.Drawing.Size(64, 24)
        Me.cmdPNRAbschluss.StretchImage = True
        Me.cmdPNRAbschluss.TabIndex = 123
        Me.cmdPNRAbschluss.TabStop = False
        Me.cmdPNRAbschluss.Text = "Abschluss"
        Me.cmdPNRAbschluss.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAGBogenfunktion
        '
        Me.cmdAGBogenfunktion.BackColor = System.Drawing.Color.Silver
        Me.cmdAGBogenfunktion.BorderColor = System.Drawing.Color.Black
        Me.cmdAGBogenfunktion.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdAGBogenfunktion.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAGBogenfunktion.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAGBogenfunktion.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAGBogenfunktion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAGBogenfunktion.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAGBogenfunktion.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdAGBogenfunktion.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAGBogenfunktion.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAGBogenfunktion.Location = New System.Drawing.Point(272, 50)
        Me.cmdAGBogenfunktion.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAGBogenfunktion.Name = "cmdAGBogenfunktion"
        Me.cmdAGBogenfunktion.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAGBogenfunktion.Rechtsklick_möglich = False
        Me.cmdAGBogenfunktion.Size = New System.Drawing.Size(45, 24)
        Me.cmdAGBogenfunktion.StretchImage = True
        Me.cmdAGBogenfunktion.TabIndex = 125
        Me.cmdAGBogenfunktion.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAGLinienfunktion
        '
        Me.cmdAGLinienfunktion.BackColor = System.Drawing.Color.Silver
        Me.cmdAGLinienfunktion.BorderColor = System.Drawing.Color.Black
        Me.cmdAGLinienfunktion.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdAGLinienfunktion.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAGLinienfunktion.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAGLinienfunktion.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAGLinienfunktion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAGLinienfunktion.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAGLinienfunktion.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdAGLinienfunktion.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAGLinienfunktion.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAGLinienfunktion.Location = New System.Drawing.Point(223, 50)
        Me.cmdAGLinienfunktion.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAGLinienfunktion.Name = "cmdAGLinienfunktion"
        Me.cmdAGLinienfunktion.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAGLinienfunktion.Rechtsklick_möglich = False
        Me.cmdAGLinienfunktion.Size = New System.Drawing.Size(45, 24)
        Me.cmdAGLinienfunktion.StretchImage = True
        Me.cmdAGLinienfunktion.TabIndex = 124
        Me.cmdAGLinienfunktion.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAlsStandard
        '
        Me.cmdAlsStandard.BackColor = System.Drawing.Color.Silver
        Me.cmdAlsStandard.BorderColor = System.Drawing.Color.Black
        Me.cmdAlsStandard.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdAlsStandard.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAlsStandard.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAlsStandard.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAlsStandard.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdAlsStandard.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAlsStandard.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAlsStandard.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.LeftCenter
        Me.cmdAlsStandard.Location = New System.Drawing.Point(3, 208)
        Me.cmdAlsStandard.Name = "cmdAlsStandard"
        Me.cmdAlsStandard.Rechtsklick_möglich = False
        Me.cmdAlsStandard.Size = New System.Drawing.Size(94, 29)
        Me.cmdAlsStandard.TabIndex = 126
        Me.cmdAlsStandard.TabStop = False
        Me.cmdAlsStandard.Text = "als Standard"
        Me.cmdAlsStandard.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAktiveParalleleÄndern
        '
        Me.cmdAktiveParalleleÄndern.BackColor = System.Drawing.Color.Silver
        Me.cmdAktiveParalleleÄndern.BorderColor = System.Drawing.Color.Black
        Me.cmdAktiveParalleleÄndern.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdAktiveParalleleÄndern.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAktiveParalleleÄndern.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAktiveParalleleÄndern.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAktiveParalleleÄndern.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdAktiveParalleleÄndern.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAktiveParalleleÄndern.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAktiveParalleleÄndern.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.LeftCenter
        Me.cmdAktiveParalleleÄndern.Location = New System.Drawing.Point(149, 157)
        Me.cmdAktiveParalleleÄndern.Name = "cmdAktiveParalleleÄndern"
        Me.cmdAktiveParalleleÄndern.Rechtsklick_möglich = False
        Me.cmdAktiveParalleleÄndern.Size = New System.Drawing.Size(168, 45)
        Me.cmdAktiveParalleleÄndern.TabIndex = 127
        Me.cmdAktiveParalleleÄndern.TabStop = False
        Me.cmdAktiveParalleleÄndern.Text = "aktive Parallele: 0,000 m"
        Me.cmdAktiveParalleleÄndern.Visible = False
        Me.cmdAktiveParalleleÄndern.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'frmLinienerfassung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdAktiveParalleleÄndern)
        Me.Controls.Add(Me.cmdAlsStandard)
        Me.Controls.Add(Me.cmdAGBogenfunktion)
        Me.Controls.Add(Me.cmdAGLinienfunktion)
        Me.Controls.Add(Me.cmdPNRAbschluss)
        Me.Controls.Add(Me.cmdPNRAnschluss)
        Me.Controls.Add(Me.cmdLinieLöschen)
        Me.Controls.Add(Me.Grid_Linienarten)
        Me.Controls.Add(Me.cmdLinieHinzu)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.DetailView_MideVo1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLinienerfassung"
        Me.Text = "frmGPS_Messung_Punktverschub"
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLinieHinzu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLinieLöschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPNRAnschluss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPNRAbschluss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAGBogenfunktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAGLinienfunktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAlsStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAktiveParalleleÄndern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView_MideVo1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdLinieHinzu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Grid_Linienarten As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents Aktiv As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Linienart As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents StyleTitel As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents StyleText As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents StyleText_Zentriert As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents cmdLinieLöschen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdPNRAnschluss As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdPNRAbschluss As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents txtPNRAnschluss As ItemTextBox_MideVo
    Friend WithEvents txtPNRAbschluss As ItemTextBox_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkParallel As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents txtParallel As ItemNumeric_MideVo
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderMeter As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAGBogenfunktion As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAGLinienfunktion As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAlsStandard As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAktiveParalleleÄndern As MideVo_Controls.ImageButton_MideVo
End Class
