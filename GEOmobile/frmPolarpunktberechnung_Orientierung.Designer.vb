<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolarpunktberechnung_Orientierung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPolarpunktberechnung_Orientierung))
        Me.DetailView1 = New DetailView_MideVo
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item
        Me.Item2 = New Renvaren.Controls.DetailView.Item
        Me.itmOrientierung = New Renvaren.Controls.DetailView.Item
        Me.itmMaßstab = New Renvaren.Controls.DetailView.Item
        Me.itmStandpunkthöhe = New Renvaren.Controls.DetailView.Item
        Me.itmMaxdZ = New Renvaren.Controls.DetailView.Item
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo
        Me.advancedList1 = New MideVo_Controls.AdvancedList_MideVo
        Me.RowTemplate = New Renvaren.Controls.AdvancedList.RowTemplate
        Me.TextCell2 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell1 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell5 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell6 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell7 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell4 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell12 = New Renvaren.Controls.AdvancedList.TextCell
        Me.RowTemplateSelektiert = New Renvaren.Controls.AdvancedList.RowTemplate
        Me.TextCell8 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell3 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell9 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell10 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell11 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell13 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell14 = New Renvaren.Controls.AdvancedList.TextCell
        Me.cmdGrafik = New MideVo_Controls.ImageButton_MideVo
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdGrafik, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Silver, CType(0, Renvaren.Controls.DetailView.FillDirection))
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.itmOrientierung)
        Me.DetailView1.Items.Add(Me.itmMaßstab)
        Me.DetailView1.Items.Add(Me.itmStandpunkthöhe)
        Me.DetailView1.Items.Add(Me.itmMaxdZ)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'HeaderTitel
        '
        Me.HeaderTitel.Enabled = False
        Me.HeaderTitel.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderTitel.Label = "Systemorientierung"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.LabelWidth = 125
        Me.HeaderTitel.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Text = "StandPkt 123"
        Me.HeaderTitel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HeaderTitel.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 136
        Me.Item2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item2.Name = "Item2"
        '
        'itmOrientierung
        '
        Me.itmOrientierung.Enabled = False
        Me.itmOrientierung.Height = 18
        Me.itmOrientierung.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmOrientierung.Label = "gew. Mittel:"
        Me.itmOrientierung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmOrientierung.LabelWidth = 100
        Me.itmOrientierung.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmOrientierung.Name = "itmOrientierung"
        Me.itmOrientierung.Text = "123.4567 Gon"
        Me.itmOrientierung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'itmMaßstab
        '
        Me.itmMaßstab.Enabled = False
        Me.itmMaßstab.Height = 18
        Me.itmMaßstab.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmMaßstab.Label = "Maßstab (fest):"
        Me.itmMaßstab.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmMaßstab.LabelWidth = 100
        Me.itmMaßstab.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmMaßstab.Name = "itmMaßstab"
        Me.itmMaßstab.Text = "1.000000"
        Me.itmMaßstab.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'itmStandpunkthöhe
        '
        Me.itmStandpunkthöhe.Enabled = False
        Me.itmStandpunkthöhe.Height = 18
        Me.itmStandpunkthöhe.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmStandpunkthöhe.ItemWidth = 195
        Me.itmStandpunkthöhe.Label = "ber. StPktHöhe:"
        Me.itmStandpunkthöhe.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmStandpunkthöhe.LabelWidth = 100
        Me.itmStandpunkthöhe.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmStandpunkthöhe.Name = "itmStandpunkthöhe"
        Me.itmStandpunkthöhe.Text = "100.123 m"
        Me.itmStandpunkthöhe.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'itmMaxdZ
        '
        Me.itmMaxdZ.Height = 18
        Me.itmMaxdZ.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmMaxdZ.LabelWidth = 0
        Me.itmMaxdZ.LineAlign = CType(2, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmMaxdZ.Name = "itmMaxdZ"
        Me.itmMaxdZ.NewLine = False
        Me.itmMaxdZ.Style = CType(4, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.itmMaxdZ.Text = "(max. dH: 12.345 m)"
        Me.itmMaxdZ.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = CType(3, Renvaren.Controls.OutlookControls.Alignment)
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(197, 208)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(120, 29)
        Me.cmdAbbrechen.TabIndex = 63
        Me.cmdAbbrechen.Text = "Verwerfen"
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = CType(3, Renvaren.Controls.OutlookControls.Alignment)
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(71, 208)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(120, 29)
        Me.cmdOK.TabIndex = 62
        Me.cmdOK.Text = "Übernehmen"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'advancedList1
        '
        Me.advancedList1.ActiveTemplateIndex = 0
        Me.advancedList1.AlternateTemplateIndex = 0
        Me.advancedList1.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.advancedList1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.advancedList1.DataRows.Clear()
        Me.advancedList1.DataRows.Add(New Renvaren.Controls.AdvancedList.Row(0, 0, 0, 0, New String() {resources.GetString("advancedList1.DataRows"), resources.GetString("advancedList1.DataRows1"), resources.GetString("advancedList1.DataRows2"), resources.GetString("advancedList1.DataRows3"), resources.GetString("advancedList1.DataRows4"), resources.GetString("advancedList1.DataRows5"), resources.GetString("advancedList1.DataRows6"), resources.GetString("advancedList1.DataRows7")}))
        Me.advancedList1.DataRows.Add(New Renvaren.Controls.AdvancedList.Row(0, 0, -1, -1, New String(-1) {}))
        Me.advancedList1.DataRows.Add(New Renvaren.Controls.AdvancedList.Row(0, 0, -1, -1, New String(-1) {}))
        Me.advancedList1.DelayLoad = True
        Me.advancedList1.FocusOnClick = True
        Me.advancedList1.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Silver, CType(0, Renvaren.Controls.AdvancedList.FillDirection))
        Me.advancedList1.GridColor = System.Drawing.Color.Black
        Me.advancedList1.KeyNavigation = True
        Me.advancedList1.Location = New System.Drawing.Point(0, 16)
        Me.advancedList1.Name = "advancedList1"
        Me.advancedList1.ScrollbarWidth = 20
        Me.advancedList1.SelectedTemplateIndex = 1
        Me.advancedList1.Size = New System.Drawing.Size(320, 134)
        Me.advancedList1.TabIndex = 64
        Me.advancedList1.Templates.Add(Me.RowTemplate)
        Me.advancedList1.Templates.Add(Me.RowTemplateSelektiert)
        Me.advancedList1.TooltipForeColor = System.Drawing.Color.Black
        Me.advancedList1.TouchScrolling = True
        '
        'RowTemplate
        '
        Me.RowTemplate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.RowTemplate.CellTemplates.Add(Me.TextCell2)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell1)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell5)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell6)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell7)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell4)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell12)
        Me.RowTemplate.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.LightGray, CType(1, Renvaren.Controls.AdvancedList.FillDirection))
        Me.RowTemplate.Height = 42
        Me.RowTemplate.Name = "RowTemplate"
        '
        'TextCell2
        '
        Me.TextCell2.Alignment = CType(2, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell2.AutoHeight = True
        Me.TextCell2.CellSource.ColumnIndex = 0
        Me.TextCell2.CustomizeCell = True
        Me.TextCell2.DesignName = "TextCell2"
        Me.TextCell2.Location = New System.Drawing.Point(0, 0)
        Me.TextCell2.Name = "Y/X/Z Ziel"
        Me.TextCell2.SelectedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.TextCell2.SelectedForeColor = System.Drawing.Color.Black
        Me.TextCell2.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'TextCell1
        '
        Me.TextCell1.Alignment = CType(0, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell1.AutoHeight = True
        Me.TextCell1.CustomizeCell = True
        Me.TextCell1.DesignName = "TextCell1"
        Me.TextCell1.Location = New System.Drawing.Point(240, 0)
        Me.TextCell1.Name = "GST"
        Me.TextCell1.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'TextCell5
        '
        Me.TextCell5.Alignment = CType(0, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell5.AutoHeight = True
        Me.TextCell5.CustomizeCell = True
        Me.TextCell5.DesignName = "TextCell5"
        Me.TextCell5.Location = New System.Drawing.Point(0, 14)
        Me.TextCell5.Name = "ΔQ=123.456"
        Me.TextCell5.Size = New System.Drawing.Size(100, 14)
        '
        'TextCell6
        '
        Me.TextCell6.Alignment = CType(0, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell6.AutoHeight = True
        Me.TextCell6.CustomizeCell = True
        Me.TextCell6.DesignName = "TextCell6"
        Me.TextCell6.Location = New System.Drawing.Point(100, 14)
        Me.TextCell6.Name = "ΔS=123.456"
        Me.TextCell6.Size = New System.Drawing.Size(100, 14)
        '
        'TextCell7
        '
        Me.TextCell7.Alignment = CType(0, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell7.AutoHeight = True
        Me.TextCell7.DesignName = "TextCell7"
        Me.TextCell7.Location = New System.Drawing.Point(200, 14)
        Me.TextCell7.Name = "ΔH=123.456"
        Me.TextCell7.Size = New System.Drawing.Size(-1, 14)
        '
        'TextCell4
        '
        Me.TextCell4.Alignment = CType(0, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell4.AutoHeight = True
        Me.TextCell4.DesignName = "TextCell4"
        Me.TextCell4.Location = New System.Drawing.Point(0, 26)
        Me.TextCell4.Name = "erl.=0.006"
        Me.TextCell4.Size = New System.Drawing.Size(100, 26)
        Me.TextCell4.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'TextCell12
        '
        Me.TextCell12.Alignment = CType(0, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell12.AutoHeight = True
        Me.TextCell12.DesignName = "TextCell12"
        Me.TextCell12.Location = New System.Drawing.Point(100, 26)
        Me.TextCell12.Name = "erl.=0.006"
        Me.TextCell12.Size = New System.Drawing.Size(100, 26)
        Me.TextCell12.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'RowTemplateSelektiert
        '
        Me.RowTemplateSelektiert.BackColor = System.Drawing.Color.Orange
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell8)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell3)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell9)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell10)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell11)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell13)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell14)
        Me.RowTemplateSelektiert.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Orange, CType(1, Renvaren.Controls.AdvancedList.FillDirection))
        Me.RowTemplateSelektiert.Height = 42
        Me.RowTemplateSelektiert.Name = "RowTemplateSelektiert"
        '
        'TextCell8
        '
        Me.TextCell8.Alignment = CType(2, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell8.AutoHeight = True
        Me.TextCell8.CellSource.ColumnIndex = 0
        Me.TextCell8.CustomizeCell = True
        Me.TextCell8.DesignName = "TextCell8"
        Me.TextCell8.Location = New System.Drawing.Point(0, 0)
        Me.TextCell8.Name = "Y/X/Z Ziel"
        Me.TextCell8.SelectedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.TextCell8.SelectedForeColor = System.Drawing.Color.Black
        Me.TextCell8.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell8.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'TextCell3
        '
        Me.TextCell3.Alignment = CType(1, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell3.AutoHeight = True
        Me.TextCell3.CustomizeCell = True
        Me.TextCell3.DesignName = "TextCell3"
        Me.TextCell3.Location = New System.Drawing.Point(240, 0)
        Me.TextCell3.Name = "GST"
        Me.TextCell3.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell3.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'TextCell9
        '
        Me.TextCell9.Alignment = CType(0, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell9.AutoHeight = True
        Me.TextCell9.CustomizeCell = True
        Me.TextCell9.DesignName = "TextCell9"
        Me.TextCell9.Location = New System.Drawing.Point(0, 14)
        Me.TextCell9.Name = "ΔQ=123.456"
        Me.TextCell9.Size = New System.Drawing.Size(100, 14)
        '
        'TextCell10
        '
        Me.TextCell10.Alignment = CType(0, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell10.AutoHeight = True
        Me.TextCell10.CustomizeCell = True
        Me.TextCell10.DesignName = "TextCell10"
        Me.TextCell10.Location = New System.Drawing.Point(100, 14)
        Me.TextCell10.Name = "ΔS=123.456"
        Me.TextCell10.Size = New System.Drawing.Size(100, 14)
        '
        'TextCell11
        '
        Me.TextCell11.Alignment = CType(0, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell11.AutoHeight = True
        Me.TextCell11.DesignName = "TextCell11"
        Me.TextCell11.Location = New System.Drawing.Point(200, 14)
        Me.TextCell11.Name = "ΔH=123.456"
        Me.TextCell11.Size = New System.Drawing.Size(-1, 14)
        '
        'TextCell13
        '
        Me.TextCell13.Alignment = CType(0, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell13.AutoHeight = True
        Me.TextCell13.DesignName = "TextCell13"
        Me.TextCell13.Location = New System.Drawing.Point(0, 26)
        Me.TextCell13.Name = "erl.=0.006"
        Me.TextCell13.Size = New System.Drawing.Size(100, 26)
        Me.TextCell13.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'TextCell14
        '
        Me.TextCell14.Alignment = CType(0, Renvaren.Controls.AdvancedList.Alignment)
        Me.TextCell14.AutoHeight = True
        Me.TextCell14.DesignName = "TextCell14"
        Me.TextCell14.Location = New System.Drawing.Point(100, 26)
        Me.TextCell14.Name = "erl.=0.006"
        Me.TextCell14.Size = New System.Drawing.Size(100, 26)
        Me.TextCell14.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'cmdGrafik
        '
        Me.cmdGrafik.BackColor = System.Drawing.Color.Silver
        Me.cmdGrafik.BorderColor = System.Drawing.Color.Black
        Me.cmdGrafik.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdGrafik.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdGrafik.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdGrafik.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdGrafik.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdGrafik.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdGrafik.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdGrafik.ImageAlignment = CType(3, Renvaren.Controls.OutlookControls.Alignment)
        Me.cmdGrafik.Location = New System.Drawing.Point(3, 208)
        Me.cmdGrafik.Name = "cmdGrafik"
        Me.cmdGrafik.Rechtsklick_möglich = False
        Me.cmdGrafik.Size = New System.Drawing.Size(50, 29)
        Me.cmdGrafik.TabIndex = 65
        Me.cmdGrafik.Text = "Grafik"
        Me.cmdGrafik.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'frmPolarpunktberechnung_Orientierung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdGrafik)
        Me.Controls.Add(Me.advancedList1)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPolarpunktberechnung_Orientierung"
        Me.Text = "frmPolarpunktberechnung_Orientierung"
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdGrafik, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmOrientierung As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmMaßstab As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmStandpunkthöhe As Renvaren.Controls.DetailView.Item
    Friend WithEvents advancedList1 As MideVo_Controls.AdvancedList_MideVo
    Friend WithEvents RowTemplate As Renvaren.Controls.AdvancedList.RowTemplate
    Friend WithEvents TextCell2 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell1 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell5 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell6 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell7 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents RowTemplateSelektiert As Renvaren.Controls.AdvancedList.RowTemplate
    Friend WithEvents TextCell8 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell3 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell9 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell10 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell11 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell4 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell12 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell13 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell14 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents itmMaxdZ As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdGrafik As MideVo_Controls.ImageButton_MideVo
End Class
