<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGPS_Messung_Referenzhöhen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGPS_Messung_Referenzhöhen))
        Me.DetailView1 = New DetailView_MideVo
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item
        Me.Item1 = New Renvaren.Controls.DetailView.Item
        Me.itmGrößteAbweichung = New Renvaren.Controls.DetailView.Item
        Me.itmTrenner_Ergebnis = New Renvaren.Controls.DetailView.Item
        Me.itmGemittelte_Höhendifferenz = New Renvaren.Controls.DetailView.Item
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo
        Me.advancedList1 = New MideVo_Controls.AdvancedList_MideVo
        Me.RowTemplate = New Renvaren.Controls.AdvancedList.RowTemplate
        Me.TextCell2 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell5 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell6 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell7 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell1 = New Renvaren.Controls.AdvancedList.TextCell
        Me.RowTemplateSelektiert = New Renvaren.Controls.AdvancedList.RowTemplate
        Me.TextCell8 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell9 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell10 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell11 = New Renvaren.Controls.AdvancedList.TextCell
        Me.TextCell3 = New Renvaren.Controls.AdvancedList.TextCell
        Me.cmdOK_Neuauswertung = New MideVo_Controls.ImageButton_MideVo
        Me.cmdAbbrechen_Neuauswertung = New MideVo_Controls.ImageButton_MideVo
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOK_Neuauswertung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbrechen_Neuauswertung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.LeftToRight)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.itmGrößteAbweichung)
        Me.DetailView1.Items.Add(Me.itmTrenner_Ergebnis)
        Me.DetailView1.Items.Add(Me.itmGemittelte_Höhendifferenz)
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
        Me.HeaderTitel.Height = 0
        Me.HeaderTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel.Label = "GPS Höhenverschub [HST 000]"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header2
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 152
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'itmGrößteAbweichung
        '
        Me.itmGrößteAbweichung.Enabled = False
        Me.itmGrößteAbweichung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmGrößteAbweichung.Label = "! = größte Abweichung:"
        Me.itmGrößteAbweichung.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmGrößteAbweichung.LabelWidth = 190
        Me.itmGrößteAbweichung.Name = "itmGrößteAbweichung"
        Me.itmGrößteAbweichung.Text = "10,123m"
        '
        'itmTrenner_Ergebnis
        '
        Me.itmTrenner_Ergebnis.Enabled = False
        Me.itmTrenner_Ergebnis.Height = 2
        Me.itmTrenner_Ergebnis.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmTrenner_Ergebnis.Name = "itmTrenner_Ergebnis"
        '
        'itmGemittelte_Höhendifferenz
        '
        Me.itmGemittelte_Höhendifferenz.Enabled = False
        Me.itmGemittelte_Höhendifferenz.Height = 19
        Me.itmGemittelte_Höhendifferenz.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmGemittelte_Höhendifferenz.Label = "mittlerer Höhenverschub:"
        Me.itmGemittelte_Höhendifferenz.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.itmGemittelte_Höhendifferenz.LabelWidth = 200
        Me.itmGemittelte_Höhendifferenz.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.itmGemittelte_Höhendifferenz.Name = "itmGemittelte_Höhendifferenz"
        Me.itmGemittelte_Höhendifferenz.Text = "123.456 m"
        Me.itmGemittelte_Höhendifferenz.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Thin3D
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(94, 208)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(126, 29)
        Me.cmdOK.TabIndex = 62
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'advancedList1
        '
        Me.advancedList1.ActiveTemplateIndex = 0
        Me.advancedList1.AlternateTemplateIndex = 0
        Me.advancedList1.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.advancedList1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.advancedList1.DataRows.Clear()
        Me.advancedList1.DataRows.Add(New Renvaren.Controls.AdvancedList.Row(0, 0, 0, 0, New String() {resources.GetString("advancedList1.DataRows"), resources.GetString("advancedList1.DataRows1"), resources.GetString("advancedList1.DataRows2"), resources.GetString("advancedList1.DataRows3"), resources.GetString("advancedList1.DataRows4")}))
        Me.advancedList1.DelayLoad = True
        Me.advancedList1.FocusOnClick = True
        Me.advancedList1.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Silver, Renvaren.Controls.AdvancedList.FillDirection.TopToBottom)
        Me.advancedList1.GridColor = System.Drawing.Color.Black
        Me.advancedList1.KeyNavigation = True
        Me.advancedList1.Location = New System.Drawing.Point(0, 20)
        Me.advancedList1.Name = "advancedList1"
        Me.advancedList1.ScrollbarWidth = 20
        Me.advancedList1.SelectedTemplateIndex = 1
        Me.advancedList1.Size = New System.Drawing.Size(320, 147)
        Me.advancedList1.TabIndex = 70
        Me.advancedList1.Templates.Add(Me.RowTemplate)
        Me.advancedList1.Templates.Add(Me.RowTemplateSelektiert)
        Me.advancedList1.TouchScrolling = True
        '
        'RowTemplate
        '
        Me.RowTemplate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.RowTemplate.CellTemplates.Add(Me.TextCell2)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell5)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell6)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell7)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell1)
        Me.RowTemplate.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.LightGray, Renvaren.Controls.AdvancedList.FillDirection.LeftToRight)
        Me.RowTemplate.Height = 32
        Me.RowTemplate.Name = "RowTemplate"
        '
        'TextCell2
        '
        Me.TextCell2.Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleCenter
        Me.TextCell2.CellSource.ColumnIndex = 0
        Me.TextCell2.DesignName = "TextCell2"
        Me.TextCell2.Location = New System.Drawing.Point(15, 0)
        Me.TextCell2.Name = "PNR"
        Me.TextCell2.SelectedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.TextCell2.SelectedForeColor = System.Drawing.Color.Black
        Me.TextCell2.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'TextCell5
        '
        Me.TextCell5.Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleCenter
        Me.TextCell5.DesignName = "TextCell5"
        Me.TextCell5.Location = New System.Drawing.Point(15, 16)
        Me.TextCell5.Name = "IST=100.123"
        Me.TextCell5.Size = New System.Drawing.Size(100, 16)
        Me.TextCell5.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'TextCell6
        '
        Me.TextCell6.Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleLeft
        Me.TextCell6.DesignName = "TextCell6"
        Me.TextCell6.Location = New System.Drawing.Point(110, 16)
        Me.TextCell6.Name = "SOLL=100.123"
        Me.TextCell6.Size = New System.Drawing.Size(100, 16)
        Me.TextCell6.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'TextCell7
        '
        Me.TextCell7.Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleRight
        Me.TextCell7.DesignName = "TextCell7"
        Me.TextCell7.Location = New System.Drawing.Point(160, 16)
        Me.TextCell7.Name = "dM=100.123"
        Me.TextCell7.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell7.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'TextCell1
        '
        Me.TextCell1.Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleCenter
        Me.TextCell1.DesignName = "TextCell1"
        Me.TextCell1.ForeColor = System.Drawing.Color.Red
        Me.TextCell1.Location = New System.Drawing.Point(0, 0)
        Me.TextCell1.Name = "!"
        Me.TextCell1.Size = New System.Drawing.Size(-1, 32)
        Me.TextCell1.TextFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        '
        'RowTemplateSelektiert
        '
        Me.RowTemplateSelektiert.BackColor = System.Drawing.Color.Orange
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell8)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell9)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell10)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell11)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell3)
        Me.RowTemplateSelektiert.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Orange, Renvaren.Controls.AdvancedList.FillDirection.LeftToRight)
        Me.RowTemplateSelektiert.Height = 32
        Me.RowTemplateSelektiert.Name = "RowTemplateSelektiert"
        '
        'TextCell8
        '
        Me.TextCell8.Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleCenter
        Me.TextCell8.CellSource.ColumnIndex = 0
        Me.TextCell8.DesignName = "TextCell8"
        Me.TextCell8.Location = New System.Drawing.Point(15, 0)
        Me.TextCell8.Name = "PNR 123456"
        Me.TextCell8.SelectedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.TextCell8.SelectedForeColor = System.Drawing.Color.Black
        Me.TextCell8.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell8.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'TextCell9
        '
        Me.TextCell9.Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleCenter
        Me.TextCell9.DesignName = "TextCell9"
        Me.TextCell9.Location = New System.Drawing.Point(15, 16)
        Me.TextCell9.Name = "Soll=456.789"
        Me.TextCell9.Size = New System.Drawing.Size(100, 16)
        Me.TextCell9.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'TextCell10
        '
        Me.TextCell10.Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleLeft
        Me.TextCell10.DesignName = "TextCell10"
        Me.TextCell10.Location = New System.Drawing.Point(110, 16)
        Me.TextCell10.Name = "Ist=123.456"
        Me.TextCell10.Size = New System.Drawing.Size(100, 16)
        Me.TextCell10.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'TextCell11
        '
        Me.TextCell11.Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleRight
        Me.TextCell11.DesignName = "TextCell11"
        Me.TextCell11.Location = New System.Drawing.Point(200, 16)
        Me.TextCell11.Name = "dM=123.456"
        Me.TextCell11.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell11.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'TextCell3
        '
        Me.TextCell3.Alignment = Renvaren.Controls.AdvancedList.Alignment.MiddleCenter
        Me.TextCell3.DesignName = "TextCell3"
        Me.TextCell3.ForeColor = System.Drawing.Color.Red
        Me.TextCell3.Location = New System.Drawing.Point(0, 0)
        Me.TextCell3.Name = "!"
        Me.TextCell3.Size = New System.Drawing.Size(-1, 32)
        Me.TextCell3.TextFont = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        '
        'cmdOK_Neuauswertung
        '
        Me.cmdOK_Neuauswertung.BackColor = System.Drawing.Color.Silver
        Me.cmdOK_Neuauswertung.BorderColor = System.Drawing.Color.Black
        Me.cmdOK_Neuauswertung.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Thin3D
        Me.cmdOK_Neuauswertung.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK_Neuauswertung.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK_Neuauswertung.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdOK_Neuauswertung.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdOK_Neuauswertung.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdOK_Neuauswertung.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK_Neuauswertung.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdOK_Neuauswertung.ImageDefault = CType(resources.GetObject("cmdOK_Neuauswertung.ImageDefault"), System.Drawing.Image)
        Me.cmdOK_Neuauswertung.ImageVgaDefault = CType(resources.GetObject("cmdOK_Neuauswertung.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK_Neuauswertung.Location = New System.Drawing.Point(3, 208)
        Me.cmdOK_Neuauswertung.Name = "cmdOK_Neuauswertung"
        Me.cmdOK_Neuauswertung.Rechtsklick_möglich = False
        Me.cmdOK_Neuauswertung.Size = New System.Drawing.Size(148, 29)
        Me.cmdOK_Neuauswertung.TabIndex = 65
        Me.cmdOK_Neuauswertung.Text = "OK"
        Me.cmdOK_Neuauswertung.Visible = False
        Me.cmdOK_Neuauswertung.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbbrechen_Neuauswertung
        '
        Me.cmdAbbrechen_Neuauswertung.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen_Neuauswertung.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen_Neuauswertung.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Thin3D
        Me.cmdAbbrechen_Neuauswertung.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen_Neuauswertung.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen_Neuauswertung.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdAbbrechen_Neuauswertung.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAbbrechen_Neuauswertung.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdAbbrechen_Neuauswertung.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen_Neuauswertung.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdAbbrechen_Neuauswertung.ImageDefault = CType(resources.GetObject("cmdAbbrechen_Neuauswertung.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen_Neuauswertung.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen_Neuauswertung.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen_Neuauswertung.Location = New System.Drawing.Point(157, 208)
        Me.cmdAbbrechen_Neuauswertung.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen_Neuauswertung.Name = "cmdAbbrechen_Neuauswertung"
        Me.cmdAbbrechen_Neuauswertung.Rechtsklick_möglich = False
        Me.cmdAbbrechen_Neuauswertung.Size = New System.Drawing.Size(160, 29)
        Me.cmdAbbrechen_Neuauswertung.TabIndex = 66
        Me.cmdAbbrechen_Neuauswertung.Text = "Auswertung abbrechen"
        Me.cmdAbbrechen_Neuauswertung.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdAbbrechen_Neuauswertung.Visible = False
        Me.cmdAbbrechen_Neuauswertung.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'frmGPS_Messung_Referenzhöhen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdAbbrechen_Neuauswertung)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdOK_Neuauswertung)
        Me.Controls.Add(Me.advancedList1)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGPS_Messung_Referenzhöhen"
        Me.Text = "frmPolarpunktberechnung_Orientierung"
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOK_Neuauswertung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbrechen_Neuauswertung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents itmGemittelte_Höhendifferenz As Renvaren.Controls.DetailView.Item
    Friend WithEvents advancedList1 As MideVo_Controls.AdvancedList_MideVo
    Friend WithEvents RowTemplate As Renvaren.Controls.AdvancedList.RowTemplate
    Friend WithEvents TextCell2 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell5 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell6 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell7 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents RowTemplateSelektiert As Renvaren.Controls.AdvancedList.RowTemplate
    Friend WithEvents TextCell8 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell9 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell10 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell11 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents cmdOK_Neuauswertung As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbbrechen_Neuauswertung As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents itmGrößteAbweichung As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmTrenner_Ergebnis As Renvaren.Controls.DetailView.Item
    Friend WithEvents TextCell1 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents TextCell3 As Renvaren.Controls.AdvancedList.TextCell
End Class
