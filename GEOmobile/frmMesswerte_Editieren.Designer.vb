Partial Class frmMesswerte_Editieren
	Inherits MideVo_Controls.Form
	''' <summary>
	''' Erforderliche Designervariable.
	''' </summary>
	Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo


    Friend WithEvents advancedList1 As MideVo_Controls.AdvancedList_MideVo
    Friend WithEvents RowTemplate As Renvaren.Controls.AdvancedList.RowTemplate
    Private WithEvents Nummer_mit_Checkbox As Renvaren.Controls.AdvancedList.ButtonCell
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents TextCell1 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell2 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents imgInfo As Renvaren.Controls.AdvancedList.ImageCell
    Private WithEvents TextCell3 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell4 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell5 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell6 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents RowTemplateSelektiert As Renvaren.Controls.AdvancedList.RowTemplate
    Private WithEvents Nummer_mit_Checkbox2 As Renvaren.Controls.AdvancedList.ButtonCell
    Private WithEvents TextCell7 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell8 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents ImageCell1 As Renvaren.Controls.AdvancedList.ImageCell
    Private WithEvents TextCell9 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell10 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell11 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell12 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents RowTemplate_Inaktiv As Renvaren.Controls.AdvancedList.RowTemplate
    Private WithEvents Nummer_mit_Checkbox3 As Renvaren.Controls.AdvancedList.ButtonCell
    Private WithEvents TextCell13 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell14 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents ImageCell2 As Renvaren.Controls.AdvancedList.ImageCell
    Private WithEvents TextCell15 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell16 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell17 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell18 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents RowTemplateSelektiert_Inaktiv As Renvaren.Controls.AdvancedList.RowTemplate
    Private WithEvents Nummer_mit_Checkbox4 As Renvaren.Controls.AdvancedList.ButtonCell
    Private WithEvents TextCell19 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell20 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents ImageCell3 As Renvaren.Controls.AdvancedList.ImageCell
    Private WithEvents TextCell21 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell22 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell23 As Renvaren.Controls.AdvancedList.TextCell
    Private WithEvents TextCell24 As Renvaren.Controls.AdvancedList.TextCell
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
#Disable Warning BC42309
        Friend WithEvents cmbMessstapel As System.Windows.Forms.ComboBox
        Friend WithEvents cmdBearbeiten As MideVo_Controls.ImageButton_MideVo
        Friend WithEvents chkAktiv As MideVo_Controls.CheckBox_MideVo
    Friend WithEvents HeaderMeßstapel As Renvaren.Controls.DetailView.Item
        Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdNeuAuswerten_DV As ItemLink_MideVo
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkAusgabe As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents lbErgebnisseAusgeben As ItemTextBox_MideVo
    Friend WithEvents chkMittelung_Punktcodes As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents lbMittelungPunktcodes As ItemTextBox_MideVo
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
        Friend WithEvents cmdGrafik As MideVo_Controls.ImageButton_MideVo

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMesswerte_Editieren))
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.advancedList1 = New MideVo_Controls.AdvancedList_MideVo()
        Me.RowTemplate = New Renvaren.Controls.AdvancedList.RowTemplate()
        Me.Nummer_mit_Checkbox = New Renvaren.Controls.AdvancedList.ButtonCell()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.TextCell1 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell2 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.imgInfo = New Renvaren.Controls.AdvancedList.ImageCell()
        Me.TextCell3 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell4 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell5 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell6 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.RowTemplateSelektiert = New Renvaren.Controls.AdvancedList.RowTemplate()
        Me.Nummer_mit_Checkbox2 = New Renvaren.Controls.AdvancedList.ButtonCell()
        Me.TextCell7 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell8 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.ImageCell1 = New Renvaren.Controls.AdvancedList.ImageCell()
        Me.TextCell9 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell10 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell11 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell12 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.RowTemplate_Inaktiv = New Renvaren.Controls.AdvancedList.RowTemplate()
        Me.Nummer_mit_Checkbox3 = New Renvaren.Controls.AdvancedList.ButtonCell()
        Me.TextCell13 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell14 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.ImageCell2 = New Renvaren.Controls.AdvancedList.ImageCell()
        Me.TextCell15 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell16 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell17 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell18 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.RowTemplateSelektiert_Inaktiv = New Renvaren.Controls.AdvancedList.RowTemplate()
        Me.Nummer_mit_Checkbox4 = New Renvaren.Controls.AdvancedList.ButtonCell()
        Me.TextCell19 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell20 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.ImageCell3 = New Renvaren.Controls.AdvancedList.ImageCell()
        Me.TextCell21 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell22 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell23 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.TextCell24 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.cmbMessstapel = New System.Windows.Forms.ComboBox()
        Me.cmdBearbeiten = New MideVo_Controls.ImageButton_MideVo()
        Me.chkAktiv = New MideVo_Controls.CheckBox_MideVo()
        Me.HeaderMeßstapel = New Renvaren.Controls.DetailView.Item()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.cmdNeuAuswerten_DV = New ItemLink_MideVo()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.chkAusgabe = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.lbErgebnisseAusgeben = New ItemTextBox_MideVo()
        Me.chkMittelung_Punktcodes = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.lbMittelungPunktcodes = New ItemTextBox_MideVo()
        Me.ImageList2 = New System.Windows.Forms.ImageList()
        Me.cmdGrafik = New MideVo_Controls.ImageButton_MideVo()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdBearbeiten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdGrafik, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdOK.Location = New System.Drawing.Point(226, 210)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(88, 28)
        Me.cmdOK.StretchImage = True
        Me.cmdOK.TabIndex = 13
        Me.cmdOK.Text = "Schließen"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        Me.advancedList1.ActiveTemplateIndex = 0
        Me.advancedList1.AlternateTemplateIndex = 0
        Me.advancedList1.AutoSelectRow = False
        Me.advancedList1.BackColor = System.Drawing.Color.Silver
        Me.advancedList1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.advancedList1.DataRows.Clear()
        Me.advancedList1.DataRows.Add(New Renvaren.Controls.AdvancedList.Row(0, 0, 0, 0, New String() {resources.GetString("advancedList1.DataRows"), resources.GetString("advancedList1.DataRows1"), resources.GetString("advancedList1.DataRows2"), resources.GetString("advancedList1.DataRows3"), resources.GetString("advancedList1.DataRows4"), resources.GetString("advancedList1.DataRows5")}))
        Me.advancedList1.DelayLoad = True
        Me.advancedList1.FocusOnClick = True
        Me.advancedList1.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Silver, Renvaren.Controls.AdvancedList.FillDirection.Horizontal)
        Me.advancedList1.GridColor = System.Drawing.Color.Black
        Me.advancedList1.Location = New System.Drawing.Point(0, 72)
        Me.advancedList1.Name = "advancedList1"
        Me.advancedList1.ScrollbarWidth = 20
        Me.advancedList1.SelectedTemplateIndex = 1
        Me.advancedList1.Size = New System.Drawing.Size(320, 134)
        Me.advancedList1.TabIndex = 5
        Me.advancedList1.Templates.Add(Me.RowTemplate)
        Me.advancedList1.Templates.Add(Me.RowTemplateSelektiert)
        Me.advancedList1.Templates.Add(Me.RowTemplate_Inaktiv)
        Me.advancedList1.Templates.Add(Me.RowTemplateSelektiert_Inaktiv)
        Me.advancedList1.TouchScrolling = True
        Me.RowTemplate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.RowTemplate.CellTemplates.Add(Me.Nummer_mit_Checkbox)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell1)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell2)
        Me.RowTemplate.CellTemplates.Add(Me.imgInfo)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell3)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell4)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell5)
        Me.RowTemplate.CellTemplates.Add(Me.TextCell6)
        Me.RowTemplate.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.LightGray, Renvaren.Controls.AdvancedList.FillDirection.Vertical)
        Me.RowTemplate.Height = 32
        Me.RowTemplate.Name = "RowTemplate"
        Me.Nummer_mit_Checkbox.AutoTransparent = True
        Me.Nummer_mit_Checkbox.Border = CType(3, Renvaren.Controls.AdvancedList.BorderType)
        Me.Nummer_mit_Checkbox.CellSource.ConstantData = "1"
        Me.Nummer_mit_Checkbox.DesignName = "Nummer_mit_Checkbox"
        Me.Nummer_mit_Checkbox.ImageAlignment = Renvaren.Controls.AdvancedList.Alignment.MiddleCenter
        Me.Nummer_mit_Checkbox.ImageIndex = 1
        Me.Nummer_mit_Checkbox.ImageList = Me.ImageList1
        Me.Nummer_mit_Checkbox.ImagePosition = New System.Drawing.Point(12, 15)
        Me.Nummer_mit_Checkbox.Location = New System.Drawing.Point(0, 0)
        Me.Nummer_mit_Checkbox.Selectable = True
        Me.Nummer_mit_Checkbox.Size = New System.Drawing.Size(40, 48)
        Me.Nummer_mit_Checkbox.TextAlignment = Renvaren.Controls.AdvancedList.Alignment.BottomRight
        Me.Nummer_mit_Checkbox.TransparentColor = System.Drawing.Color.Pink
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.TextCell1.Alignment = Renvaren.Controls.AdvancedList.Alignment.BottomRight
        Me.TextCell1.CellSource.ColumnIndex = 0
        Me.TextCell1.DesignName = "TextCell1"
        Me.TextCell1.Location = New System.Drawing.Point(0, 0)
        Me.TextCell1.Name = "Nummer"
        Me.TextCell1.Size = New System.Drawing.Size(40, 16)
        Me.TextCell1.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.TextCell2.CellSource.ColumnIndex = 1
        Me.TextCell2.DesignName = "TextCell2"
        Me.TextCell2.Location = New System.Drawing.Point(40, 0)
        Me.TextCell2.Name = "Berechnungsart"
        Me.TextCell2.SelectedBackColor = System.Drawing.Color.FromArgb(255, 204, 102)
        Me.TextCell2.SelectedForeColor = System.Drawing.Color.Black
        Me.TextCell2.Size = New System.Drawing.Size(202, 17)
        Me.TextCell2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.imgInfo.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopLeft
        Me.imgInfo.AutoTransparent = True
        Me.imgInfo.CellSource.ConstantData = "0"
        Me.imgInfo.DesignName = "imgInfo"
        Me.imgInfo.ImageIndex = 0
        Me.imgInfo.ImageList = Me.ImageList1
        Me.imgInfo.Location = New System.Drawing.Point(300, 0)
        Me.imgInfo.Size = New System.Drawing.Size(16, 16)
        Me.imgInfo.Visible = False
        Me.TextCell3.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopRight
        Me.TextCell3.CellSource.ColumnIndex = 5
        Me.TextCell3.DesignName = "TextCell3"
        Me.TextCell3.ForeColor = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.TextCell3.Location = New System.Drawing.Point(40, 16)
        Me.TextCell3.Name = "lbPunkte"
        Me.TextCell3.Size = New System.Drawing.Size(75, 16)
        Me.TextCell4.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopRight
        Me.TextCell4.CellSource.ColumnIndex = 2
        Me.TextCell4.DesignName = "TextCell4"
        Me.TextCell4.Location = New System.Drawing.Point(85, 16)
        Me.TextCell4.Name = "Punktbereich"
        Me.TextCell4.Size = New System.Drawing.Size(140, 16)
        Me.TextCell4.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.TextCell5.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopCenter
        Me.TextCell5.CellSource.ConstantData = "Datum:"
        Me.TextCell5.DesignName = "TextCell5"
        Me.TextCell5.ForeColor = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.TextCell5.Location = New System.Drawing.Point(220, 16)
        Me.TextCell5.Name = "lbDatum"
        Me.TextCell5.Size = New System.Drawing.Size(45, 16)
        Me.TextCell6.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopCenter
        Me.TextCell6.CellSource.ColumnIndex = 3
        Me.TextCell6.DesignName = "TextCell6"
        Me.TextCell6.Location = New System.Drawing.Point(242, 16)
        Me.TextCell6.Name = "Datum"
        Me.TextCell6.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell6.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.RowTemplateSelektiert.BackColor = System.Drawing.Color.Orange
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.Nummer_mit_Checkbox2)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell7)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell8)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.ImageCell1)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell9)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell10)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell11)
        Me.RowTemplateSelektiert.CellTemplates.Add(Me.TextCell12)
        Me.RowTemplateSelektiert.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Orange, Renvaren.Controls.AdvancedList.FillDirection.Vertical)
        Me.RowTemplateSelektiert.Height = 32
        Me.RowTemplateSelektiert.Name = "RowTemplateSelektiert"
        Me.Nummer_mit_Checkbox2.AutoTransparent = True
        Me.Nummer_mit_Checkbox2.CellSource.ConstantData = "1"
        Me.Nummer_mit_Checkbox2.DesignName = "Nummer_mit_Checkbox2"
        Me.Nummer_mit_Checkbox2.ImageAlignment = Renvaren.Controls.AdvancedList.Alignment.MiddleCenter
        Me.Nummer_mit_Checkbox2.ImageIndex = 1
        Me.Nummer_mit_Checkbox2.ImageList = Me.ImageList1
        Me.Nummer_mit_Checkbox2.ImagePosition = New System.Drawing.Point(12, 15)
        Me.Nummer_mit_Checkbox2.Location = New System.Drawing.Point(0, 0)
        Me.Nummer_mit_Checkbox2.Selectable = True
        Me.Nummer_mit_Checkbox2.Size = New System.Drawing.Size(40, 32)
        Me.Nummer_mit_Checkbox2.TransparentColor = System.Drawing.Color.Pink
        Me.TextCell7.Alignment = Renvaren.Controls.AdvancedList.Alignment.BottomRight
        Me.TextCell7.CellSource.ColumnIndex = 0
        Me.TextCell7.DesignName = "TextCell7"
        Me.TextCell7.Location = New System.Drawing.Point(0, 0)
        Me.TextCell7.Name = "Nummer"
        Me.TextCell7.Size = New System.Drawing.Size(40, 16)
        Me.TextCell7.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.TextCell8.CellSource.ColumnIndex = 1
        Me.TextCell8.DesignName = "TextCell8"
        Me.TextCell8.Location = New System.Drawing.Point(40, 0)
        Me.TextCell8.Name = "Berechnungsart"
        Me.TextCell8.SelectedBackColor = System.Drawing.Color.FromArgb(255, 204, 102)
        Me.TextCell8.SelectedForeColor = System.Drawing.Color.Black
        Me.TextCell8.Size = New System.Drawing.Size(202, 17)
        Me.TextCell8.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ImageCell1.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopLeft
        Me.ImageCell1.AutoTransparent = True
        Me.ImageCell1.CellSource.ConstantData = "0"
        Me.ImageCell1.DesignName = "ImageCell1"
        Me.ImageCell1.ImageIndex = 0
        Me.ImageCell1.ImageList = Me.ImageList1
        Me.ImageCell1.Location = New System.Drawing.Point(300, 0)
        Me.ImageCell1.Size = New System.Drawing.Size(16, 16)
        Me.ImageCell1.Visible = False
        Me.TextCell9.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopRight
        Me.TextCell9.CellSource.ColumnIndex = 5
        Me.TextCell9.DesignName = "TextCell9"
        Me.TextCell9.ForeColor = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.TextCell9.Location = New System.Drawing.Point(40, 16)
        Me.TextCell9.Name = "lbPunkte"
        Me.TextCell9.Size = New System.Drawing.Size(75, 16)
        Me.TextCell10.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopRight
        Me.TextCell10.CellSource.ColumnIndex = 2
        Me.TextCell10.DesignName = "TextCell10"
        Me.TextCell10.Location = New System.Drawing.Point(85, 16)
        Me.TextCell10.Name = "Punktbereich"
        Me.TextCell10.Size = New System.Drawing.Size(140, 16)
        Me.TextCell10.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.TextCell11.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopCenter
        Me.TextCell11.CellSource.ConstantData = "Datum:"
        Me.TextCell11.DesignName = "TextCell11"
        Me.TextCell11.ForeColor = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.TextCell11.Location = New System.Drawing.Point(220, 16)
        Me.TextCell11.Name = "lbDatum"
        Me.TextCell11.Size = New System.Drawing.Size(45, 16)
        Me.TextCell12.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopCenter
        Me.TextCell12.CellSource.ColumnIndex = 3
        Me.TextCell12.DesignName = "TextCell12"
        Me.TextCell12.Location = New System.Drawing.Point(242, 16)
        Me.TextCell12.Name = "Datum"
        Me.TextCell12.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell12.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.RowTemplate_Inaktiv.BackColor = System.Drawing.Color.WhiteSmoke
        Me.RowTemplate_Inaktiv.CellTemplates.Add(Me.Nummer_mit_Checkbox3)
        Me.RowTemplate_Inaktiv.CellTemplates.Add(Me.TextCell13)
        Me.RowTemplate_Inaktiv.CellTemplates.Add(Me.TextCell14)
        Me.RowTemplate_Inaktiv.CellTemplates.Add(Me.ImageCell2)
        Me.RowTemplate_Inaktiv.CellTemplates.Add(Me.TextCell15)
        Me.RowTemplate_Inaktiv.CellTemplates.Add(Me.TextCell16)
        Me.RowTemplate_Inaktiv.CellTemplates.Add(Me.TextCell17)
        Me.RowTemplate_Inaktiv.CellTemplates.Add(Me.TextCell18)
        Me.RowTemplate_Inaktiv.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.LightGray, Renvaren.Controls.AdvancedList.FillDirection.Vertical)
        Me.RowTemplate_Inaktiv.Height = 32
        Me.RowTemplate_Inaktiv.Name = "RowTemplate_Inaktiv"
        Me.Nummer_mit_Checkbox3.AutoTransparent = True
        Me.Nummer_mit_Checkbox3.Border = CType(3, Renvaren.Controls.AdvancedList.BorderType)
        Me.Nummer_mit_Checkbox3.CellSource.ConstantData = "2"
        Me.Nummer_mit_Checkbox3.DesignName = "Nummer_mit_Checkbox3"
        Me.Nummer_mit_Checkbox3.ImageAlignment = Renvaren.Controls.AdvancedList.Alignment.MiddleCenter
        Me.Nummer_mit_Checkbox3.ImageIndex = 2
        Me.Nummer_mit_Checkbox3.ImageList = Me.ImageList1
        Me.Nummer_mit_Checkbox3.ImagePosition = New System.Drawing.Point(12, 15)
        Me.Nummer_mit_Checkbox3.Location = New System.Drawing.Point(0, 0)
        Me.Nummer_mit_Checkbox3.Selectable = True
        Me.Nummer_mit_Checkbox3.Size = New System.Drawing.Size(40, 32)
        Me.Nummer_mit_Checkbox3.TransparentColor = System.Drawing.Color.Pink
        Me.TextCell13.Alignment = Renvaren.Controls.AdvancedList.Alignment.BottomRight
        Me.TextCell13.CellSource.ColumnIndex = 0
        Me.TextCell13.DesignName = "TextCell13"
        Me.TextCell13.ForeColor = System.Drawing.Color.Red
        Me.TextCell13.Location = New System.Drawing.Point(0, 0)
        Me.TextCell13.Name = "Nummer"
        Me.TextCell13.Size = New System.Drawing.Size(40, 16)
        Me.TextCell13.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.TextCell14.CellSource.ColumnIndex = 1
        Me.TextCell14.DesignName = "TextCell14"
        Me.TextCell14.ForeColor = System.Drawing.Color.Red
        Me.TextCell14.Location = New System.Drawing.Point(40, 0)
        Me.TextCell14.Name = "Berechnungsart"
        Me.TextCell14.SelectedBackColor = System.Drawing.Color.FromArgb(255, 204, 102)
        Me.TextCell14.SelectedForeColor = System.Drawing.Color.Black
        Me.TextCell14.Size = New System.Drawing.Size(202, 17)
        Me.TextCell14.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ImageCell2.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopLeft
        Me.ImageCell2.AutoTransparent = True
        Me.ImageCell2.CellSource.ConstantData = "0"
        Me.ImageCell2.DesignName = "ImageCell2"
        Me.ImageCell2.ImageIndex = 0
        Me.ImageCell2.ImageList = Me.ImageList1
        Me.ImageCell2.Location = New System.Drawing.Point(300, 0)
        Me.ImageCell2.Size = New System.Drawing.Size(16, 16)
        Me.ImageCell2.Visible = False
        Me.TextCell15.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopRight
        Me.TextCell15.CellSource.ColumnIndex = 5
        Me.TextCell15.DesignName = "TextCell15"
        Me.TextCell15.ForeColor = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.TextCell15.Location = New System.Drawing.Point(40, 16)
        Me.TextCell15.Name = "lbPunkte"
        Me.TextCell15.Size = New System.Drawing.Size(75, 16)
        Me.TextCell16.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopRight
        Me.TextCell16.CellSource.ColumnIndex = 2
        Me.TextCell16.DesignName = "TextCell16"
        Me.TextCell16.ForeColor = System.Drawing.Color.Red
        Me.TextCell16.Location = New System.Drawing.Point(85, 16)
        Me.TextCell16.Name = "Punktbereich"
        Me.TextCell16.Size = New System.Drawing.Size(140, 16)
        Me.TextCell16.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.TextCell17.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopCenter
        Me.TextCell17.CellSource.ConstantData = "Datum:"
        Me.TextCell17.DesignName = "TextCell17"
        Me.TextCell17.ForeColor = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.TextCell17.Location = New System.Drawing.Point(220, 16)
        Me.TextCell17.Name = "lbDatum"
        Me.TextCell17.Size = New System.Drawing.Size(45, 16)
        Me.TextCell18.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopCenter
        Me.TextCell18.CellSource.ColumnIndex = 3
        Me.TextCell18.DesignName = "TextCell18"
        Me.TextCell18.ForeColor = System.Drawing.Color.Red
        Me.TextCell18.Location = New System.Drawing.Point(242, 16)
        Me.TextCell18.Name = "Datum"
        Me.TextCell18.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell18.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.RowTemplateSelektiert_Inaktiv.BackColor = System.Drawing.Color.Moccasin
        Me.RowTemplateSelektiert_Inaktiv.CellTemplates.Add(Me.Nummer_mit_Checkbox4)
        Me.RowTemplateSelektiert_Inaktiv.CellTemplates.Add(Me.TextCell19)
        Me.RowTemplateSelektiert_Inaktiv.CellTemplates.Add(Me.TextCell20)
        Me.RowTemplateSelektiert_Inaktiv.CellTemplates.Add(Me.ImageCell3)
        Me.RowTemplateSelektiert_Inaktiv.CellTemplates.Add(Me.TextCell21)
        Me.RowTemplateSelektiert_Inaktiv.CellTemplates.Add(Me.TextCell22)
        Me.RowTemplateSelektiert_Inaktiv.CellTemplates.Add(Me.TextCell23)
        Me.RowTemplateSelektiert_Inaktiv.CellTemplates.Add(Me.TextCell24)
        Me.RowTemplateSelektiert_Inaktiv.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Moccasin, Renvaren.Controls.AdvancedList.FillDirection.Vertical)
        Me.RowTemplateSelektiert_Inaktiv.Height = 32
        Me.RowTemplateSelektiert_Inaktiv.Name = "RowTemplateSelektiert_Inaktiv"
        Me.Nummer_mit_Checkbox4.AutoTransparent = True
        Me.Nummer_mit_Checkbox4.Border = CType(3, Renvaren.Controls.AdvancedList.BorderType)
        Me.Nummer_mit_Checkbox4.CellSource.ConstantData = "2"
        Me.Nummer_mit_Checkbox4.DesignName = "Nummer_mit_Checkbox4"
        Me.Nummer_mit_Checkbox4.ImageAlignment = Renvaren.Controls.AdvancedList.Alignment.MiddleCenter
        Me.Nummer_mit_Checkbox4.ImageIndex = 2
        Me.Nummer_mit_Checkbox4.ImageList = Me.ImageList1
        Me.Nummer_mit_Checkbox4.ImagePosition = New System.Drawing.Point(12, 15)
        Me.Nummer_mit_Checkbox4.Location = New System.Drawing.Point(0, 0)
        Me.Nummer_mit_Checkbox4.Selectable = True
        Me.Nummer_mit_Checkbox4.Size = New System.Drawing.Size(40, 32)
        Me.Nummer_mit_Checkbox4.TransparentColor = System.Drawing.Color.Pink
        Me.TextCell19.Alignment = Renvaren.Controls.AdvancedList.Alignment.BottomRight
        Me.TextCell19.CellSource.ColumnIndex = 0
        Me.TextCell19.DesignName = "TextCell19"
        Me.TextCell19.ForeColor = System.Drawing.Color.Red
        Me.TextCell19.Location = New System.Drawing.Point(0, 0)
        Me.TextCell19.Name = "Nummer"
        Me.TextCell19.Size = New System.Drawing.Size(40, 16)
        Me.TextCell19.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.TextCell20.CellSource.ColumnIndex = 1
        Me.TextCell20.DesignName = "TextCell20"
        Me.TextCell20.ForeColor = System.Drawing.Color.Red
        Me.TextCell20.Location = New System.Drawing.Point(40, 0)
        Me.TextCell20.Name = "Berechnungsart"
        Me.TextCell20.SelectedBackColor = System.Drawing.Color.FromArgb(255, 204, 102)
        Me.TextCell20.SelectedForeColor = System.Drawing.Color.Black
        Me.TextCell20.Size = New System.Drawing.Size(202, 17)
        Me.TextCell20.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ImageCell3.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopLeft
        Me.ImageCell3.AutoTransparent = True
        Me.ImageCell3.CellSource.ConstantData = "0"
        Me.ImageCell3.DesignName = "ImageCell3"
        Me.ImageCell3.ImageIndex = 0
        Me.ImageCell3.ImageList = Me.ImageList1
        Me.ImageCell3.Location = New System.Drawing.Point(300, 0)
        Me.ImageCell3.Size = New System.Drawing.Size(16, 16)
        Me.ImageCell3.Visible = False
        Me.TextCell21.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopRight
        Me.TextCell21.CellSource.ColumnIndex = 5
        Me.TextCell21.DesignName = "TextCell21"
        Me.TextCell21.ForeColor = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.TextCell21.Location = New System.Drawing.Point(40, 16)
        Me.TextCell21.Name = "lbPunkte"
        Me.TextCell21.Size = New System.Drawing.Size(75, 16)
        Me.TextCell22.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopRight
        Me.TextCell22.CellSource.ColumnIndex = 2
        Me.TextCell22.DesignName = "TextCell22"
        Me.TextCell22.ForeColor = System.Drawing.Color.Red
        Me.TextCell22.Location = New System.Drawing.Point(85, 16)
        Me.TextCell22.Name = "Punktbereich"
        Me.TextCell22.Size = New System.Drawing.Size(140, 16)
        Me.TextCell22.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.TextCell23.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopCenter
        Me.TextCell23.CellSource.ConstantData = "Datum:"
        Me.TextCell23.DesignName = "TextCell23"
        Me.TextCell23.ForeColor = System.Drawing.Color.FromArgb(102, 102, 102)
        Me.TextCell23.Location = New System.Drawing.Point(220, 16)
        Me.TextCell23.Name = "lbDatum"
        Me.TextCell23.Size = New System.Drawing.Size(45, 16)
        Me.TextCell24.Alignment = Renvaren.Controls.AdvancedList.Alignment.TopCenter
        Me.TextCell24.CellSource.ColumnIndex = 3
        Me.TextCell24.DesignName = "TextCell24"
        Me.TextCell24.ForeColor = System.Drawing.Color.Red
        Me.TextCell24.Location = New System.Drawing.Point(242, 16)
        Me.TextCell24.Name = "Datum"
        Me.TextCell24.Size = New System.Drawing.Size(-1, 16)
        Me.TextCell24.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmbMessstapel.Location = New System.Drawing.Point(57, 24)
        Me.cmbMessstapel.Name = "cmbMessstapel"
        Me.cmbMessstapel.Size = New System.Drawing.Size(150, 23)
        Me.cmbMessstapel.TabIndex = 1
        Me.cmdBearbeiten.BackColor = System.Drawing.Color.Silver
        Me.cmdBearbeiten.BorderColor = System.Drawing.Color.Black
        Me.cmdBearbeiten.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdBearbeiten.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdBearbeiten.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cmdBearbeiten.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdBearbeiten.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdBearbeiten.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdBearbeiten.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Bearbeiten
        Me.cmdBearbeiten.ImageDefault = CType(resources.GetObject("cmdBearbeiten.ImageDefault"), System.Drawing.Image)
        Me.cmdBearbeiten.ImageVgaDefault = CType(resources.GetObject("cmdBearbeiten.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdBearbeiten.Location = New System.Drawing.Point(140, 210)
        Me.cmdBearbeiten.MaxStretchImageSize = New System.Drawing.Size(32, 32)
        Me.cmdBearbeiten.Name = "cmdBearbeiten"
        Me.cmdBearbeiten.Rechtsklick_möglich = False
        Me.cmdBearbeiten.Size = New System.Drawing.Size(38, 28)
        Me.cmdBearbeiten.StretchImage = True
        Me.cmdBearbeiten.TabIndex = 10
        Me.cmdBearbeiten.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdBearbeiten.Visible = False
        Me.cmdBearbeiten.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        Me.chkAktiv.BackColor = System.Drawing.Color.FromArgb(234, 234, 234)
        Me.chkAktiv.Checked = True
        Me.chkAktiv.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAktiv.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.chkAktiv.Location = New System.Drawing.Point(0, 219)
        Me.chkAktiv.Name = "chkAktiv"
        Me.chkAktiv.Size = New System.Drawing.Size(168, 18)
        Me.chkAktiv.TabIndex = 11
        Me.chkAktiv.Text = "gewählte Berechnung aktiv"
        Me.chkAktiv.Visible = False
        Me.HeaderMeßstapel.Enabled = False
        Me.HeaderMeßstapel.ErrorColor = System.Drawing.Color.Empty
        Me.HeaderMeßstapel.Height = 38
        Me.HeaderMeßstapel.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderMeßstapel.ItemWidth = 100
        Me.HeaderMeßstapel.Label = "Stapel:"
        Me.HeaderMeßstapel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderMeßstapel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderMeßstapel.LabelWidth = 100
        Me.HeaderMeßstapel.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.HeaderMeßstapel.Name = "HeaderMeßstapel"
        Me.HeaderTitel.Enabled = False
        Me.HeaderTitel.Height = 0
        Me.HeaderTitel.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderTitel.Label = "Messwerte editieren"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(234, 186, 139)
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BackColor = System.Drawing.Color.FromArgb(234, 234, 234)
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.LightGray, Renvaren.Controls.DetailView.FillDirection.Horizontal)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.HeaderMeßstapel)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.cmdNeuAuswerten_DV)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.chkAusgabe)
        Me.DetailView1.Items.Add(Me.lbErgebnisseAusgeben)
        Me.DetailView1.Items.Add(Me.chkMittelung_Punktcodes)
        Me.DetailView1.Items.Add(Me.lbMittelungPunktcodes)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 2
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        Me.Item1.Enabled = False
        Me.Item1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item1.ItemWidth = 108
        Me.Item1.LabelWidth = 0
        Me.Item1.Name = "Item1"
        Me.Item1.NewLine = False
        Me.cmdNeuAuswerten_DV.ButtonLike = True
        Me.cmdNeuAuswerten_DV.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdNeuAuswerten_DV.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdNeuAuswerten_DV.Height = 23
        Me.cmdNeuAuswerten_DV.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.cmdNeuAuswerten_DV.Label = " "
        Me.cmdNeuAuswerten_DV.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmdNeuAuswerten_DV.LabelDrawShortcuts = True
        Me.cmdNeuAuswerten_DV.LabelHeight = 7
        Me.cmdNeuAuswerten_DV.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdNeuAuswerten_DV.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdNeuAuswerten_DV.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.cmdNeuAuswerten_DV.Name = "cmdNeuAuswerten_DV"
        Me.cmdNeuAuswerten_DV.NewLine = False
        Me.cmdNeuAuswerten_DV.Rechtsklick_möglich = False
        Me.cmdNeuAuswerten_DV.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.cmdNeuAuswerten_DV.Text = "&neu auswerten"
        Me.cmdNeuAuswerten_DV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdNeuAuswerten_DV.TextDrawShortcuts = True
        Me.cmdNeuAuswerten_DV.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdNeuAuswerten_DV.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdNeuAuswerten_DV.TextShortcutForeColor = System.Drawing.Color.Red
        Me.Item3.Enabled = False
        Me.Item3.Height = 4
        Me.Item3.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item3.Name = "Item3"
        Me.Item3.Visible = False
        Me.chkAusgabe.FitToHeight = True
        Me.chkAusgabe.ItemBorder = CType(2, Renvaren.Controls.DetailView.ItemBorder)
        Me.chkAusgabe.ItemWidth = 17
        Me.chkAusgabe.LabelHeight = 0
        Me.chkAusgabe.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.chkAusgabe.Name = "chkAusgabe"
        Me.chkAusgabe.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.chkAusgabe.ThreeState = False
        Me.lbErgebnisseAusgeben.Beschreibung_OnScreen_Tastatur = ""
        Me.lbErgebnisseAusgeben.Height = 0
        Me.lbErgebnisseAusgeben.ist_PNR_Feld = False
        Me.lbErgebnisseAusgeben.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.lbErgebnisseAusgeben.ItemWidth = 115
        Me.lbErgebnisseAusgeben.Label = "&Ergebnisse ausgeben"
        Me.lbErgebnisseAusgeben.LabelDrawShortcuts = True
        Me.lbErgebnisseAusgeben.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.lbErgebnisseAusgeben.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.lbErgebnisseAusgeben.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.lbErgebnisseAusgeben.Name = "lbErgebnisseAusgeben"
        Me.lbErgebnisseAusgeben.NewLine = False
        Me.lbErgebnisseAusgeben.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.chkMittelung_Punktcodes.FitToHeight = True
        Me.chkMittelung_Punktcodes.ItemBorder = CType(2, Renvaren.Controls.DetailView.ItemBorder)
        Me.chkMittelung_Punktcodes.ItemWidth = 17
        Me.chkMittelung_Punktcodes.LabelHeight = 0
        Me.chkMittelung_Punktcodes.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.chkMittelung_Punktcodes.Name = "chkMittelung_Punktcodes"
        Me.chkMittelung_Punktcodes.NewLine = False
        Me.chkMittelung_Punktcodes.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.chkMittelung_Punktcodes.ThreeState = False
        Me.lbMittelungPunktcodes.Beschreibung_OnScreen_Tastatur = ""
        Me.lbMittelungPunktcodes.Height = 0
        Me.lbMittelungPunktcodes.ist_PNR_Feld = False
        Me.lbMittelungPunktcodes.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.lbMittelungPunktcodes.Label = "&Mittelung: Punktcodes anpassen"
        Me.lbMittelungPunktcodes.LabelDrawShortcuts = True
        Me.lbMittelungPunktcodes.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.lbMittelungPunktcodes.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.lbMittelungPunktcodes.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.lbMittelungPunktcodes.Name = "lbMittelungPunktcodes"
        Me.lbMittelungPunktcodes.NewLine = False
        Me.lbMittelungPunktcodes.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.ImageList2.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList2.Images.Clear()
        Me.ImageList2.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList2.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageList2.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.cmdGrafik.BackColor = System.Drawing.Color.Silver
        Me.cmdGrafik.BorderColor = System.Drawing.Color.Black
        Me.cmdGrafik.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdGrafik.Enabled = False
        Me.cmdGrafik.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdGrafik.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cmdGrafik.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGrafik.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdGrafik.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGrafik.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdGrafik.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdGrafik.ImageDefault = CType(resources.GetObject("cmdGrafik.ImageDefault"), System.Drawing.Image)
        Me.cmdGrafik.ImageVgaDefault = CType(resources.GetObject("cmdGrafik.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdGrafik.Location = New System.Drawing.Point(3, 210)
        Me.cmdGrafik.MaxStretchImageSize = New System.Drawing.Size(26, 26)
        Me.cmdGrafik.Name = "cmdGrafik"
        Me.cmdGrafik.Rechtsklick_möglich = False
        Me.cmdGrafik.Size = New System.Drawing.Size(131, 28)
        Me.cmdGrafik.StretchImage = True
        Me.cmdGrafik.TabIndex = 14
        Me.cmdGrafik.Text = "in Grafik anzeigen"
        Me.cmdGrafik.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdGrafik.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdGrafik)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdBearbeiten)
        Me.Controls.Add(Me.cmbMessstapel)
        Me.Controls.Add(Me.advancedList1)
        Me.Controls.Add(Me.DetailView1)
        Me.Controls.Add(Me.chkAktiv)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMesswerte_Editieren"
        Me.Text = "Messwerte editieren"
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdBearbeiten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdGrafik, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
    End Class
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
#Enable Warning BC42309
