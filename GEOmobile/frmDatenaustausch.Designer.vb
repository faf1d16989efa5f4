<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatenaustausch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatenaustausch))
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.cmbDatenaustauschTyp = New ItemCombobox_MideVo()
        Me.ItemTrenner1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderExportArt = New Renvaren.Controls.DetailView.Item()
        Me.cmbCOMPort = New ItemCombobox_MideVo()
        Me.ItemTrenner2 = New Renvaren.Controls.DetailView.Item()
        Me.cmbCOMParameter = New ItemCombobox_MideVo()
        Me.itmCOMPort_Parameter = New Renvaren.Controls.DetailView.Item()
        Me.txtAustauschdatei = New ItemTextBox_MideVo()
        Me.cmdAustauschdatei = New ItemLink_MideVo()
        Me.ItemTrenner5 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNR_von = New ItemTextBox_MideVo()
        Me.txtPNR_bis = New ItemTextBox_MideVo()
        Me.txtPNR_nummerieren_ab = New ItemNumeric_MideVo()
        Me.ItemTrenner3 = New Renvaren.Controls.DetailView.Item()
        Me.chkVorhandeneMessungenEntfernen = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.ItemTrenner6 = New Renvaren.Controls.DetailView.Item()
        Me.chkUndulation_anbringen = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.cmbMittelungsoption = New ItemCombobox_MideVo()
        Me.ItemTrenner4 = New Renvaren.Controls.DetailView.Item()
        Me.txtAustauschVerzeichnis = New ItemTextBox_MideVo()
        Me.cmdAustauschVerzeichnis = New ItemLink_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.ItemDateiTitel = New Renvaren.Controls.DetailView.Item()
        Me.ItemInfoText = New Renvaren.Controls.DetailView.Item()
        Me.ItemInfoText2 = New Renvaren.Controls.DetailView.Item()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.GridDateien = New Renvaren.Controls.SmartGrid.SmartGrid()
        Me.Column1 = New Renvaren.Controls.SmartGrid.Column()
        Me.Column2 = New Renvaren.Controls.SmartGrid.Column()
        Me.Column3 = New Renvaren.Controls.SmartGrid.Column()
        Me.Style1 = New Renvaren.Controls.SmartGrid.Style()
        Me.chkDateiNachImportLöschen = New MideVo_Controls.CheckBox_MideVo()
        Me.cmd_in_Datei = New MideVo_Controls.ImageButton_MideVo()
        Me.rbExport_Meßwerte = New Renvaren.Controls.CommonControls.TouchRadioButton()
        Me.rbExport_Punkte = New Renvaren.Controls.CommonControls.TouchRadioButton()
        Me.rbExport_Punkte_und_Meßwerte = New Renvaren.Controls.CommonControls.TouchRadioButton()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmd_in_Datei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Gray
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.ForwardDiagonal)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.cmbDatenaustauschTyp)
        Me.DetailView1.Items.Add(Me.ItemTrenner1)
        Me.DetailView1.Items.Add(Me.HeaderExportArt)
        Me.DetailView1.Items.Add(Me.cmbCOMPort)
        Me.DetailView1.Items.Add(Me.ItemTrenner2)
        Me.DetailView1.Items.Add(Me.cmbCOMParameter)
        Me.DetailView1.Items.Add(Me.itmCOMPort_Parameter)
        Me.DetailView1.Items.Add(Me.txtAustauschdatei)
        Me.DetailView1.Items.Add(Me.cmdAustauschdatei)
        Me.DetailView1.Items.Add(Me.ItemTrenner5)
        Me.DetailView1.Items.Add(Me.txtPNR_von)
        Me.DetailView1.Items.Add(Me.txtPNR_bis)
        Me.DetailView1.Items.Add(Me.txtPNR_nummerieren_ab)
        Me.DetailView1.Items.Add(Me.ItemTrenner3)
        Me.DetailView1.Items.Add(Me.chkVorhandeneMessungenEntfernen)
        Me.DetailView1.Items.Add(Me.ItemTrenner6)
        Me.DetailView1.Items.Add(Me.chkUndulation_anbringen)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.cmbMittelungsoption)
        Me.DetailView1.Items.Add(Me.ItemTrenner4)
        Me.DetailView1.Items.Add(Me.txtAustauschVerzeichnis)
        Me.DetailView1.Items.Add(Me.cmdAustauschVerzeichnis)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.ItemDateiTitel)
        Me.DetailView1.Items.Add(Me.ItemInfoText)
        Me.DetailView1.Items.Add(Me.ItemInfoText2)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.UseGradient = True
        '
        'HeaderTitel
        '
        Me.HeaderTitel.Enabled = False
        Me.HeaderTitel.Height = 0
        Me.HeaderTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel.Label = "Projekt importieren"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.LabelHeight = 18
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Highlighted
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 4
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'cmbDatenaustauschTyp
        '
        Me.cmbDatenaustauschTyp.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbDatenaustauschTyp.Height = 21
        Me.cmbDatenaustauschTyp.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.cmbDatenaustauschTyp.Label = "Quelle:"
        Me.cmbDatenaustauschTyp.LabelDrawShortcuts = True
        Me.cmbDatenaustauschTyp.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmbDatenaustauschTyp.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmbDatenaustauschTyp.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmbDatenaustauschTyp.LabelWidth = 85
        Me.cmbDatenaustauschTyp.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmbDatenaustauschTyp.Name = "cmbDatenaustauschTyp"
        Me.cmbDatenaustauschTyp.SelectedIndex = 2
        Me.cmbDatenaustauschTyp.StringData = New String() {"Punkte aus Geo 8 (seriell)", "Punkte aus Geo 8 (Datei)", "Punkte aus Datei (TOPCON/BRIMETO)"}
        Me.cmbDatenaustauschTyp.Text = "Punkte aus Datei (TOPCON/BRIMETO)"
        '
        'ItemTrenner1
        '
        Me.ItemTrenner1.Enabled = False
        Me.ItemTrenner1.Height = 4
        Me.ItemTrenner1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemTrenner1.Name = "ItemTrenner1"
        '
        'HeaderExportArt
        '
        Me.HeaderExportArt.Height = 21
        Me.HeaderExportArt.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderExportArt.Label = "Exportart:"
        Me.HeaderExportArt.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderExportArt.LabelWidth = 85
        Me.HeaderExportArt.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.HeaderExportArt.Name = "HeaderExportArt"
        Me.HeaderExportArt.Visible = False
        '
        'cmbCOMPort
        '
        Me.cmbCOMPort.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbCOMPort.Height = 21
        Me.cmbCOMPort.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.cmbCOMPort.ItemWidth = 170
        Me.cmbCOMPort.Label = "Port:"
        Me.cmbCOMPort.LabelDrawShortcuts = True
        Me.cmbCOMPort.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmbCOMPort.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmbCOMPort.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmbCOMPort.LabelWidth = 85
        Me.cmbCOMPort.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmbCOMPort.Name = "cmbCOMPort"
        Me.cmbCOMPort.SelectedIndex = 0
        Me.cmbCOMPort.StringData = New String() {"COM 1"}
        Me.cmbCOMPort.Text = "COM 1"
        '
        'ItemTrenner2
        '
        Me.ItemTrenner2.Enabled = False
        Me.ItemTrenner2.Height = 4
        Me.ItemTrenner2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemTrenner2.Name = "ItemTrenner2"
        '
        'cmbCOMParameter
        '
        Me.cmbCOMParameter.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbCOMParameter.Height = 21
        Me.cmbCOMParameter.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.cmbCOMParameter.ItemWidth = 170
        Me.cmbCOMParameter.Label = "Parameter:"
        Me.cmbCOMParameter.LabelDrawShortcuts = True
        Me.cmbCOMParameter.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmbCOMParameter.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmbCOMParameter.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmbCOMParameter.LabelWidth = 85
        Me.cmbCOMParameter.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmbCOMParameter.Name = "cmbCOMParameter"
        Me.cmbCOMParameter.SelectedIndex = 0
        Me.cmbCOMParameter.StringData = New String() {"9600", "4800", "2400", "1200", "600"}
        Me.cmbCOMParameter.Text = "9600"
        '
        'itmCOMPort_Parameter
        '
        Me.itmCOMPort_Parameter.Height = 21
        Me.itmCOMPort_Parameter.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmCOMPort_Parameter.LabelWidth = 0
        Me.itmCOMPort_Parameter.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.itmCOMPort_Parameter.Name = "itmCOMPort_Parameter"
        Me.itmCOMPort_Parameter.NewLine = False
        Me.itmCOMPort_Parameter.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Normal
        Me.itmCOMPort_Parameter.Text = ", N, 8, 1"
        '
        'txtAustauschdatei
        '
        Me.txtAustauschdatei.Beschreibung_OnScreen_Tastatur = "Datei:"
        Me.txtAustauschdatei.Enabled = False
        Me.txtAustauschdatei.Height = 23
        Me.txtAustauschdatei.ist_PNR_Feld = False
        Me.txtAustauschdatei.Label = "Datei:"
        Me.txtAustauschdatei.LabelDrawShortcuts = True
        Me.txtAustauschdatei.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtAustauschdatei.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.txtAustauschdatei.LabelShortcutForeColor = System.Drawing.Color.White
        Me.txtAustauschdatei.LabelWidth = 85
        Me.txtAustauschdatei.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtAustauschdatei.MultiLine = True
        Me.txtAustauschdatei.Name = "txtAustauschdatei"
        Me.txtAustauschdatei.Visible = False
        Me.txtAustauschdatei.WordWrap = True
        '
        'cmdAustauschdatei
        '
        Me.cmdAustauschdatei.ButtonLike = True
        Me.cmdAustauschdatei.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.BackwardDiagonal)
        Me.cmdAustauschdatei.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.BackwardDiagonal)
        Me.cmdAustauschdatei.Height = 23
        Me.cmdAustauschdatei.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdAustauschdatei.ItemWidth = 60
        Me.cmdAustauschdatei.Label = " "
        Me.cmdAustauschdatei.LabelDrawShortcuts = True
        Me.cmdAustauschdatei.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmdAustauschdatei.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmdAustauschdatei.LabelWidth = 0
        Me.cmdAustauschdatei.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmdAustauschdatei.Name = "cmdAustauschdatei"
        Me.cmdAustauschdatei.NewLine = False
        Me.cmdAustauschdatei.Rechtsklick_möglich = False
        Me.cmdAustauschdatei.Text = "..."
        Me.cmdAustauschdatei.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdAustauschdatei.TextDrawShortcuts = True
        Me.cmdAustauschdatei.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAustauschdatei.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdAustauschdatei.TextShortcutForeColor = System.Drawing.Color.White
        Me.cmdAustauschdatei.Visible = False
        '
        'ItemTrenner5
        '
        Me.ItemTrenner5.Enabled = False
        Me.ItemTrenner5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemTrenner5.Name = "ItemTrenner5"
        Me.ItemTrenner5.Visible = False
        '
        'txtPNR_von
        '
        Me.txtPNR_von.Beschreibung_OnScreen_Tastatur = "PNR von:"
        Me.txtPNR_von.Height = 21
        Me.txtPNR_von.ist_PNR_Feld = True
        Me.txtPNR_von.ItemWidth = 240
        Me.txtPNR_von.Label = "von PNR:"
        Me.txtPNR_von.LabelDrawShortcuts = True
        Me.txtPNR_von.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR_von.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_von.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_von.LabelWidth = 85
        Me.txtPNR_von.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPNR_von.MaxLength = 18
        Me.txtPNR_von.Name = "txtPNR_von"
        Me.txtPNR_von.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'txtPNR_bis
        '
        Me.txtPNR_bis.Beschreibung_OnScreen_Tastatur = "PNR bis:"
        Me.txtPNR_bis.Height = 21
        Me.txtPNR_bis.ist_PNR_Feld = True
        Me.txtPNR_bis.ItemWidth = 240
        Me.txtPNR_bis.Label = "bis PNR:"
        Me.txtPNR_bis.LabelDrawShortcuts = True
        Me.txtPNR_bis.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR_bis.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_bis.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_bis.LabelWidth = 85
        Me.txtPNR_bis.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPNR_bis.MaxLength = 18
        Me.txtPNR_bis.Name = "txtPNR_bis"
        Me.txtPNR_bis.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'txtPNR_nummerieren_ab
        '
        Me.txtPNR_nummerieren_ab.Beschreibung_OnScreen_Tastatur = ""
        Me.txtPNR_nummerieren_ab.Height = 21
        Me.txtPNR_nummerieren_ab.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPNR_nummerieren_ab.Label = "alpha. PNR nummerieren ab:"
        Me.txtPNR_nummerieren_ab.LabelDrawShortcuts = True
        Me.txtPNR_nummerieren_ab.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR_nummerieren_ab.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_nummerieren_ab.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_nummerieren_ab.LabelWidth = 220
        Me.txtPNR_nummerieren_ab.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPNR_nummerieren_ab.Maximum = New Decimal(New Integer() {2000000000, 0, 0, 0})
        Me.txtPNR_nummerieren_ab.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPNR_nummerieren_ab.Name = "txtPNR_nummerieren_ab"
        Me.txtPNR_nummerieren_ab.NoneText = ""
        Me.txtPNR_nummerieren_ab.NumericValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPNR_nummerieren_ab.ShowArrows = False
        Me.txtPNR_nummerieren_ab.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.txtPNR_nummerieren_ab.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        Me.txtPNR_nummerieren_ab.UpDownWidth = 0
        Me.txtPNR_nummerieren_ab.Visible = False
        '
        'ItemTrenner3
        '
        Me.ItemTrenner3.Enabled = False
        Me.ItemTrenner3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemTrenner3.Name = "ItemTrenner3"
        '
        'chkVorhandeneMessungenEntfernen
        '
        Me.chkVorhandeneMessungenEntfernen.Height = 18
        Me.chkVorhandeneMessungenEntfernen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.chkVorhandeneMessungenEntfernen.Label = " "
        Me.chkVorhandeneMessungenEntfernen.LabelWidth = 0
        Me.chkVorhandeneMessungenEntfernen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.chkVorhandeneMessungenEntfernen.Name = "chkVorhandeneMessungenEntfernen"
        Me.chkVorhandeneMessungenEntfernen.Text = "vorhandene GPS-Messungen vorher entfernen"
        Me.chkVorhandeneMessungenEntfernen.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.chkVorhandeneMessungenEntfernen.ThreeState = False
        Me.chkVorhandeneMessungenEntfernen.Visible = False
        '
        'ItemTrenner6
        '
        Me.ItemTrenner6.Enabled = False
        Me.ItemTrenner6.Height = 4
        Me.ItemTrenner6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemTrenner6.Name = "ItemTrenner6"
        Me.ItemTrenner6.Visible = False
        '
        'chkUndulation_anbringen
        '
        Me.chkUndulation_anbringen.FitToHeight = True
        Me.chkUndulation_anbringen.Height = 18
        Me.chkUndulation_anbringen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.chkUndulation_anbringen.Label = "Höhen:"
        Me.chkUndulation_anbringen.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.chkUndulation_anbringen.LabelWidth = 125
        Me.chkUndulation_anbringen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.chkUndulation_anbringen.Name = "chkUndulation_anbringen"
        Me.chkUndulation_anbringen.Text = "Undulation anbringen"
        Me.chkUndulation_anbringen.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.chkUndulation_anbringen.ThreeState = False
        Me.chkUndulation_anbringen.Visible = False
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 1
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'cmbMittelungsoption
        '
        Me.cmbMittelungsoption.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbMittelungsoption.Height = 21
        Me.cmbMittelungsoption.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.cmbMittelungsoption.Label = "Mittelungsoption:"
        Me.cmbMittelungsoption.LabelDrawShortcuts = True
        Me.cmbMittelungsoption.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmbMittelungsoption.LabelShortcutBackColor = System.Drawing.Color.Black
        Me.cmbMittelungsoption.LabelShortcutForeColor = System.Drawing.Color.White
        Me.cmbMittelungsoption.LabelWidth = 125
        Me.cmbMittelungsoption.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmbMittelungsoption.Name = "cmbMittelungsoption"
        Me.cmbMittelungsoption.SelectedIndex = 0
        Me.cmbMittelungsoption.StringData = New String() {"neue Daten einführen", "alte Daten beibehalten", "Fragen"}
        Me.cmbMittelungsoption.Text = "neue Daten einführen"
        Me.cmbMittelungsoption.Visible = False
        '
        'ItemTrenner4
        '
        Me.ItemTrenner4.Enabled = False
        Me.ItemTrenner4.Height = 8
        Me.ItemTrenner4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemTrenner4.Name = "ItemTrenner4"
        Me.ItemTrenner4.Visible = False
        '
        'txtAustauschVerzeichnis
        '
        Me.txtAustauschVerzeichnis.Beschreibung_OnScreen_Tastatur = "Verzeichnis:"
        Me.txtAustauschVerzeichnis.Enabled = False
        Me.txtAustauschVerzeichnis.Height = 23
        Me.txtAustauschVerzeichnis.ist_PNR_Feld = False
        Me.txtAustauschVerzeichnis.Label = "Verzeichnis:"
        Me.txtAustauschVerzeichnis.LabelDrawShortcuts = True
        Me.txtAustauschVerzeichnis.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtAustauschVerzeichnis.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtAustauschVerzeichnis.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtAustauschVerzeichnis.LabelWidth = 85
        Me.txtAustauschVerzeichnis.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtAustauschVerzeichnis.Name = "txtAustauschVerzeichnis"
        Me.txtAustauschVerzeichnis.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.txtAustauschVerzeichnis.Visible = False
        Me.txtAustauschVerzeichnis.WordWrap = True
        '
        'cmdAustauschVerzeichnis
        '
        Me.cmdAustauschVerzeichnis.ButtonLike = True
        Me.cmdAustauschVerzeichnis.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.BackwardDiagonal)
        Me.cmdAustauschVerzeichnis.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.BackwardDiagonal)
        Me.cmdAustauschVerzeichnis.Height = 23
        Me.cmdAustauschVerzeichnis.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdAustauschVerzeichnis.ItemWidth = 60
        Me.cmdAustauschVerzeichnis.Label = " "
        Me.cmdAustauschVerzeichnis.LabelDrawShortcuts = False
        Me.cmdAustauschVerzeichnis.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdAustauschVerzeichnis.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdAustauschVerzeichnis.LabelWidth = 0
        Me.cmdAustauschVerzeichnis.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.cmdAustauschVerzeichnis.Name = "cmdAustauschVerzeichnis"
        Me.cmdAustauschVerzeichnis.NewLine = False
        Me.cmdAustauschVerzeichnis.Rechtsklick_möglich = False
        Me.cmdAustauschVerzeichnis.Text = "..."
        Me.cmdAustauschVerzeichnis.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdAustauschVerzeichnis.TextDrawShortcuts = True
        Me.cmdAustauschVerzeichnis.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAustauschVerzeichnis.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdAustauschVerzeichnis.TextShortcutForeColor = System.Drawing.Color.White
        Me.cmdAustauschVerzeichnis.Visible = False
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.ItemWidth = 5
        Me.Item2.LabelWidth = 0
        Me.Item2.Name = "Item2"
        '
        'ItemDateiTitel
        '
        Me.ItemDateiTitel.Enabled = False
        Me.ItemDateiTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemDateiTitel.Label = "vorhandene Import-Dateien:"
        Me.ItemDateiTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.ItemDateiTitel.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.ItemDateiTitel.LabelWidth = 250
        Me.ItemDateiTitel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.ItemDateiTitel.Name = "ItemDateiTitel"
        Me.ItemDateiTitel.NewLine = False
        Me.ItemDateiTitel.Visible = False
        '
        'ItemInfoText
        '
        Me.ItemInfoText.Height = 96
        Me.ItemInfoText.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemInfoText.LabelHeight = 0
        Me.ItemInfoText.Name = "ItemInfoText"
        Me.ItemInfoText.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Highlighted
        Me.ItemInfoText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemInfoText.Visible = False
        '
        'ItemInfoText2
        '
        Me.ItemInfoText2.Height = 64
        Me.ItemInfoText2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemInfoText2.LabelHeight = 0
        Me.ItemInfoText2.Name = "ItemInfoText2"
        Me.ItemInfoText2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Highlighted
        Me.ItemInfoText2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemInfoText2.Visible = False
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BackwardDiagonal)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(228, 208)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAbbrechen.TabIndex = 61
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BackwardDiagonal)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(133, 208)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 60
        Me.cmdOK.Text = "Import"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'GridDateien
        '
        Me.GridDateien.AllowResize = False
        Me.GridDateien.AlternatingBackColor = System.Drawing.Color.White
        Me.GridDateien.BackColor = System.Drawing.Color.White
        Me.GridDateien.BackgroundColor = System.Drawing.Color.White
        Me.GridDateien.Columns.Add(Me.Column1)
        Me.GridDateien.Columns.Add(Me.Column2)
        Me.GridDateien.Columns.Add(Me.Column3)
        Me.GridDateien.FullRowSelect = True
        Me.GridDateien.GridLineColor = System.Drawing.Color.Silver
        Me.GridDateien.HeaderBackColor = System.Drawing.Color.WhiteSmoke
        Me.GridDateien.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GridDateien.HeaderVistaStyle = True
        Me.GridDateien.KeyNavigation = True
        Me.GridDateien.Location = New System.Drawing.Point(3, 124)
        Me.GridDateien.Name = "GridDateien"
        Me.GridDateien.Rows.Add(New Renvaren.Controls.SmartGrid.Row(16, New String() {"012345.pkt", "100 kB", "01.01.2011"}))
        Me.GridDateien.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridDateien.SelectionBackColor = System.Drawing.Color.LightSteelBlue
        Me.GridDateien.SelectionForeColor = System.Drawing.Color.Black
        Me.GridDateien.Size = New System.Drawing.Size(314, 72)
        Me.GridDateien.Styles.Add(Me.Style1)
        Me.GridDateien.TabIndex = 50
        Me.GridDateien.TouchScrolling = True
        Me.GridDateien.Visible = False
        '
        'Column1
        '
        Me.Column1.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        Me.Column1.AutoSizeColumnMode = CType((Renvaren.Controls.SmartGrid.AutoSizeColumnMode.DisplayedCells Or Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill), Renvaren.Controls.SmartGrid.AutoSizeColumnMode)
        Me.Column1.HeaderText = "Dateiname"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 202
        '
        'Column2
        '
        Me.Column2.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        Me.Column2.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.HeaderText
        Me.Column2.HeaderText = "Größe"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 44
        '
        'Column3
        '
        Me.Column3.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        Me.Column3.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.HeaderText
        Me.Column3.HeaderText = "Datum"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 66
        '
        'Style1
        '
        Me.Style1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Style1.Name = "Style1"
        '
        'chkDateiNachImportLöschen
        '
        Me.chkDateiNachImportLöschen.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.chkDateiNachImportLöschen.Checked = True
        Me.chkDateiNachImportLöschen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDateiNachImportLöschen.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.chkDateiNachImportLöschen.Location = New System.Drawing.Point(12, 213)
        Me.chkDateiNachImportLöschen.Name = "chkDateiNachImportLöschen"
        Me.chkDateiNachImportLöschen.Size = New System.Drawing.Size(115, 24)
        Me.chkDateiNachImportLöschen.TabIndex = 51
        Me.chkDateiNachImportLöschen.Text = "nach Import löschen"
        Me.chkDateiNachImportLöschen.Visible = False
        '
        'cmd_in_Datei
        '
        Me.cmd_in_Datei.BackColor = System.Drawing.Color.Silver
        Me.cmd_in_Datei.BorderColor = System.Drawing.Color.Black
        Me.cmd_in_Datei.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Solid
        Me.cmd_in_Datei.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmd_in_Datei.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmd_in_Datei.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal)
        Me.cmd_in_Datei.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BackwardDiagonal)
        Me.cmd_in_Datei.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Diagonal)
        Me.cmd_in_Datei.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmd_in_Datei.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmd_in_Datei.Location = New System.Drawing.Point(3, 208)
        Me.cmd_in_Datei.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmd_in_Datei.Name = "cmd_in_Datei"
        Me.cmd_in_Datei.Rechtsklick_möglich = False
        Me.cmd_in_Datei.Size = New System.Drawing.Size(124, 29)
        Me.cmd_in_Datei.StretchImage = True
        Me.cmd_in_Datei.TabIndex = 62
        Me.cmd_in_Datei.Text = "in Datei exportieren"
        Me.cmd_in_Datei.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'rbExport_Meßwerte
        '
        CType(Me.rbExport_Meßwerte, Renvaren.Controls.CommonControls.TouchCheckBox).BackColor = System.Drawing.Color.White
        CType(Me.rbExport_Meßwerte, Renvaren.Controls.CommonControls.TouchCheckBox).CheckBoxSize = New System.Drawing.Size(14, 14)
        Me.rbExport_Meßwerte.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.rbExport_Meßwerte.Location = New System.Drawing.Point(101, 70)
        Me.rbExport_Meßwerte.Name = "rbExport_Meßwerte"
        Me.rbExport_Meßwerte.Size = New System.Drawing.Size(139, 16)
        Me.rbExport_Meßwerte.TabIndex = 76
        Me.rbExport_Meßwerte.TabStop = False
        Me.rbExport_Meßwerte.Text = "Meßwerte"
        Me.rbExport_Meßwerte.Visible = False
        '
        'rbExport_Punkte
        '
        CType(Me.rbExport_Punkte, Renvaren.Controls.CommonControls.TouchCheckBox).BackColor = System.Drawing.Color.White
        CType(Me.rbExport_Punkte, Renvaren.Controls.CommonControls.TouchCheckBox).CheckBoxSize = New System.Drawing.Size(14, 14)
        Me.rbExport_Punkte.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.rbExport_Punkte.Location = New System.Drawing.Point(101, 48)
        Me.rbExport_Punkte.Name = "rbExport_Punkte"
        Me.rbExport_Punkte.Size = New System.Drawing.Size(139, 16)
        Me.rbExport_Punkte.TabIndex = 75
        Me.rbExport_Punkte.TabStop = False
        Me.rbExport_Punkte.Text = "Punkte"
        Me.rbExport_Punkte.Visible = False
        '
        'rbExport_Punkte_und_Meßwerte
        '
        CType(Me.rbExport_Punkte_und_Meßwerte, Renvaren.Controls.CommonControls.TouchCheckBox).BackColor = System.Drawing.Color.White
        CType(Me.rbExport_Punkte_und_Meßwerte, Renvaren.Controls.CommonControls.TouchCheckBox).CheckBoxSize = New System.Drawing.Size(14, 14)
        Me.rbExport_Punkte_und_Meßwerte.Checked = True
        CType(Me.rbExport_Punkte_und_Meßwerte, Renvaren.Controls.CommonControls.TouchCheckBox).CheckState = System.Windows.Forms.CheckState.Checked
        Me.rbExport_Punkte_und_Meßwerte.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.rbExport_Punkte_und_Meßwerte.Location = New System.Drawing.Point(101, 92)
        Me.rbExport_Punkte_und_Meßwerte.Name = "rbExport_Punkte_und_Meßwerte"
        Me.rbExport_Punkte_und_Meßwerte.Size = New System.Drawing.Size(139, 16)
        Me.rbExport_Punkte_und_Meßwerte.TabIndex = 77
        Me.rbExport_Punkte_und_Meßwerte.TabStop = False
        Me.rbExport_Punkte_und_Meßwerte.Text = "Punkte + Meßwerte"
        Me.rbExport_Punkte_und_Meßwerte.Visible = False
        '
        'frmDatenaustausch
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.rbExport_Punkte_und_Meßwerte)
        Me.Controls.Add(Me.rbExport_Meßwerte)
        Me.Controls.Add(Me.rbExport_Punkte)
        Me.Controls.Add(Me.cmd_in_Datei)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.chkDateiNachImportLöschen)
        Me.Controls.Add(Me.GridDateien)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatenaustausch"
        Me.Text = "Datenaustausch"
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmd_in_Datei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbDatenaustauschTyp As ItemCombobox_MideVo
    Friend WithEvents ItemTrenner1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtAustauschdatei As ItemTextBox_MideVo
    Friend WithEvents cmdAustauschdatei As ItemLink_MideVo
    Friend WithEvents ItemTrenner3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbMittelungsoption As ItemCombobox_MideVo
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmbCOMPort As ItemCombobox_MideVo
    Friend WithEvents itmCOMPort_Parameter As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbCOMParameter As ItemCombobox_MideVo
    Friend WithEvents ItemTrenner2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents GridDateien As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents Column1 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column2 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column3 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Style1 As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents ItemTrenner4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemDateiTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkDateiNachImportLöschen As MideVo_Controls.CheckBox_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemInfoText As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemTrenner5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtPNR_von As ItemTextBox_MideVo
    Friend WithEvents txtPNR_bis As ItemTextBox_MideVo
    Friend WithEvents txtAustauschVerzeichnis As ItemTextBox_MideVo
    Friend WithEvents cmdAustauschVerzeichnis As ItemLink_MideVo
    Friend WithEvents cmd_in_Datei As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents ItemInfoText2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents rbExport_Meßwerte As Renvaren.Controls.CommonControls.TouchRadioButton
    Friend WithEvents rbExport_Punkte As Renvaren.Controls.CommonControls.TouchRadioButton
    Friend WithEvents rbExport_Punkte_und_Meßwerte As Renvaren.Controls.CommonControls.TouchRadioButton
    Friend WithEvents HeaderExportArt As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkUndulation_anbringen As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents ItemTrenner6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtPNR_nummerieren_ab As ItemNumeric_MideVo
    Friend WithEvents chkVorhandeneMessungenEntfernen As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
End Class
