<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilter))
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdReset = New MideVo_Controls.ImageButton_MideVo()
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderFilter = New Renvaren.Controls.DetailView.Item()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNR = New ItemTextBox_MideVo()
        Me.cmdPNR_von_Vervollständigen = New ItemLink_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNR_bis = New ItemTextBox_MideVo()
        Me.cmdPNR_bis_Vervollständigen = New ItemLink_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.cmbLST = New ItemCombobox_MideVo()
        Me.cmbHST = New ItemCombobox_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.txtSY = New ItemTextBox_MideVo()
        Me.txtOA = New ItemTextBox_MideVo()
        Me.txtABM = New ItemTextBox_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.txtGST = New ItemTextBox_MideVo()
        Me.txtKST = New ItemTextBox_MideVo()
        Me.txtDES = New ItemTextBox_MideVo()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.cmbAltNeu = New ItemCombobox_MideVo()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.chkLST_nur_aktuelle = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.chkGenau = New Renvaren.Controls.DetailView.ItemCheckBox()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdReset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Simple
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50!, 50!, Renvaren.Controls.OutlookControls.FillDirection.RtoL)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50!, 50!, Renvaren.Controls.OutlookControls.FillDirection.LtoR)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50!, 50!, Renvaren.Controls.OutlookControls.FillDirection.RtoL)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(228, 208)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAbbrechen.TabIndex = 59
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Simple
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50!, 50!, Renvaren.Controls.OutlookControls.FillDirection.RtoL)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50!, 50!, Renvaren.Controls.OutlookControls.FillDirection.LtoR)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50!, 50!, Renvaren.Controls.OutlookControls.FillDirection.RtoL)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(133, 208)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 58
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdReset
        '
        Me.cmdReset.BackColor = System.Drawing.Color.Silver
        Me.cmdReset.BorderColor = System.Drawing.Color.Black
        Me.cmdReset.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Simple
        Me.cmdReset.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdReset.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdReset.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50!, 50!, Renvaren.Controls.OutlookControls.FillDirection.RtoL)
        Me.cmdReset.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50!, 50!, Renvaren.Controls.OutlookControls.FillDirection.LtoR)
        Me.cmdReset.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50!, 50!, Renvaren.Controls.OutlookControls.FillDirection.RtoL)
        Me.cmdReset.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdReset.Location = New System.Drawing.Point(3, 208)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Rechtsklick_möglich = False
        Me.cmdReset.Size = New System.Drawing.Size(89, 29)
        Me.cmdReset.TabIndex = 57
        Me.cmdReset.Text = "Filter leeren"
        Me.cmdReset.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.LTR)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderFilter)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.txtPNR)
        Me.DetailView1.Items.Add(Me.cmdPNR_von_Vervollständigen)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.txtPNR_bis)
        Me.DetailView1.Items.Add(Me.cmdPNR_bis_Vervollständigen)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.cmbLST)
        Me.DetailView1.Items.Add(Me.cmbHST)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.txtSY)
        Me.DetailView1.Items.Add(Me.txtOA)
        Me.DetailView1.Items.Add(Me.txtABM)
        Me.DetailView1.Items.Add(Me.Item7)
        Me.DetailView1.Items.Add(Me.txtGST)
        Me.DetailView1.Items.Add(Me.txtKST)
        Me.DetailView1.Items.Add(Me.txtDES)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.cmbAltNeu)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.chkLST_nur_aktuelle)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.chkGenau)
        Me.DetailView1.LabelWidth = 56
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagesLocation = Renvaren.Controls.DetailView.RenvarenPagesLocation.Top
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.Infolabels
        Me.DetailView1.SeparatorWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 1
        Me.DetailView1.TouchScrolling = True
        Me.DetailView1.UseClickVisualize = True
        Me.DetailView1.UseGradient = True
        '
        'HeaderFilter
        '
        Me.HeaderFilter.Height = 0
        Me.HeaderFilter.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderFilter.Label = "Punktfilter"
        Me.HeaderFilter.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderFilter.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderFilter.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderFilter.Name = "HeaderFilter"
        Me.HeaderFilter.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        '
        'Item8
        '
        Me.Item8.Height = 4
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.Name = "Item8"
        '
        'txtPNR
        '
        Me.txtPNR.Beschreibung_OnScreen_Tastatur = "von PNR:"
        Me.txtPNR.Height = 20
        Me.txtPNR.ist_PNR_Feld = True
        Me.txtPNR.ItemWidth = 220
        Me.txtPNR.Label = "von PNR:"
        Me.txtPNR.LabelDrawShortcuts = True
        Me.txtPNR.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR.LabelWidth = 70
        Me.txtPNR.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtPNR.MaxLength = 18
        Me.txtPNR.Name = "txtPNR"
        Me.txtPNR.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'cmdPNR_von_Vervollständigen
        '
        Me.cmdPNR_von_Vervollständigen.ButtonLike = True
        Me.cmdPNR_von_Vervollständigen.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50!, 50!, Renvaren.Drawing.FillDirection.LtoR)
        Me.cmdPNR_von_Vervollständigen.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50!, 50!, Renvaren.Drawing.FillDirection.LtoR)
        Me.cmdPNR_von_Vervollständigen.Height = 20
        Me.cmdPNR_von_Vervollständigen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdPNR_von_Vervollständigen.LabelDrawShortcuts = True
        Me.cmdPNR_von_Vervollständigen.LabelHeight = 0
        Me.cmdPNR_von_Vervollständigen.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPNR_von_Vervollständigen.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdPNR_von_Vervollständigen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdPNR_von_Vervollständigen.Name = "cmdPNR_von_Vervollständigen"
        Me.cmdPNR_von_Vervollständigen.NewLine = False
        Me.cmdPNR_von_Vervollständigen.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.cmdPNR_von_Vervollständigen.Text = "PNR suchen"
        Me.cmdPNR_von_Vervollständigen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPNR_von_Vervollständigen.TextDrawShortcuts = True
        Me.cmdPNR_von_Vervollständigen.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_von_Vervollständigen.TextShortcutForeColor = System.Drawing.Color.White
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 4
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'txtPNR_bis
        '
        Me.txtPNR_bis.Beschreibung_OnScreen_Tastatur = "bis PNR:"
        Me.txtPNR_bis.Height = 20
        Me.txtPNR_bis.ist_PNR_Feld = True
        Me.txtPNR_bis.ItemWidth = 220
        Me.txtPNR_bis.Label = "bis PNR:"
        Me.txtPNR_bis.LabelDrawShortcuts = True
        Me.txtPNR_bis.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR_bis.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_bis.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_bis.LabelWidth = 70
        Me.txtPNR_bis.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtPNR_bis.MaxLength = 18
        Me.txtPNR_bis.Name = "txtPNR_bis"
        Me.txtPNR_bis.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'cmdPNR_bis_Vervollständigen
        '
        Me.cmdPNR_bis_Vervollständigen.ButtonLike = True
        Me.cmdPNR_bis_Vervollständigen.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50!, 50!, Renvaren.Drawing.FillDirection.LtoR)
        Me.cmdPNR_bis_Vervollständigen.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50!, 50!, Renvaren.Drawing.FillDirection.LtoR)
        Me.cmdPNR_bis_Vervollständigen.Height = 20
        Me.cmdPNR_bis_Vervollständigen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdPNR_bis_Vervollständigen.LabelDrawShortcuts = True
        Me.cmdPNR_bis_Vervollständigen.LabelHeight = 0
        Me.cmdPNR_bis_Vervollständigen.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPNR_bis_Vervollständigen.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdPNR_bis_Vervollständigen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdPNR_bis_Vervollständigen.Name = "cmdPNR_bis_Vervollständigen"
        Me.cmdPNR_bis_Vervollständigen.NewLine = False
        Me.cmdPNR_bis_Vervollständigen.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.cmdPNR_bis_Vervollständigen.Text = "PNR suchen"
        Me.cmdPNR_bis_Vervollständigen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPNR_bis_Vervollständigen.TextDrawShortcuts = True
        Me.cmdPNR_bis_Vervollständigen.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdPNR_bis_Vervollständigen.TextShortcutForeColor = System.Drawing.Color.White
        '
        'Item1
        '
        Me.Item1.Height = 8
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'cmbLST
        '
        Me.cmbLST.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbLST.Height = 20
        Me.cmbLST.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbLST.ItemWidth = 130
        Me.cmbLST.Label = "LST:"
        Me.cmbLST.LabelDrawShortcuts = True
        Me.cmbLST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbLST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbLST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbLST.LabelWidth = 70
        Me.cmbLST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbLST.Name = "cmbLST"
        Me.cmbLST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'cmbHST
        '
        Me.cmbHST.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbHST.Height = 20
        Me.cmbHST.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbHST.ItemWidth = 120
        Me.cmbHST.Label = "HST:"
        Me.cmbHST.LabelDrawShortcuts = True
        Me.cmbHST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbHST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbHST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbHST.LabelWidth = 60
        Me.cmbHST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbHST.Name = "cmbHST"
        Me.cmbHST.NewLine = False
        Me.cmbHST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item2
        '
        Me.Item2.Height = 2
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'txtSY
        '
        Me.txtSY.Beschreibung_OnScreen_Tastatur = "SY:"
        Me.txtSY.Height = 20
        Me.txtSY.ist_PNR_Feld = False
        Me.txtSY.ItemWidth = 125
        Me.txtSY.Label = "SY:"
        Me.txtSY.LabelDrawShortcuts = True
        Me.txtSY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSY.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtSY.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtSY.LabelWidth = 70
        Me.txtSY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtSY.MaxLength = 8
        Me.txtSY.Name = "txtSY"
        Me.txtSY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtOA
        '
        Me.txtOA.Beschreibung_OnScreen_Tastatur = "OA:"
        Me.txtOA.Height = 20
        Me.txtOA.ist_PNR_Feld = False
        Me.txtOA.ItemWidth = 90
        Me.txtOA.Label = "OA:"
        Me.txtOA.LabelDrawShortcuts = True
        Me.txtOA.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtOA.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtOA.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtOA.LabelWidth = 35
        Me.txtOA.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtOA.MaxLength = 5
        Me.txtOA.Name = "txtOA"
        Me.txtOA.NewLine = False
        Me.txtOA.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtABM
        '
        Me.txtABM.Beschreibung_OnScreen_Tastatur = "ABM:"
        Me.txtABM.Height = 20
        Me.txtABM.ist_PNR_Feld = False
        Me.txtABM.ItemWidth = 90
        Me.txtABM.Label = "ABM:"
        Me.txtABM.LabelDrawShortcuts = True
        Me.txtABM.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtABM.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtABM.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtABM.LabelWidth = 35
        Me.txtABM.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtABM.MaxLength = 4
        Me.txtABM.Name = "txtABM"
        Me.txtABM.NewLine = False
        Me.txtABM.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item7
        '
        Me.Item7.Height = 2
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item7.Name = "Item7"
        '
        'txtGST
        '
        Me.txtGST.Beschreibung_OnScreen_Tastatur = "GST:"
        Me.txtGST.Height = 20
        Me.txtGST.ist_PNR_Feld = False
        Me.txtGST.ItemWidth = 125
        Me.txtGST.Label = "GST:"
        Me.txtGST.LabelDrawShortcuts = True
        Me.txtGST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtGST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtGST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtGST.LabelWidth = 70
        Me.txtGST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtGST.MaxLength = 4
        Me.txtGST.Name = "txtGST"
        Me.txtGST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtKST
        '
        Me.txtKST.Beschreibung_OnScreen_Tastatur = "KST:"
        Me.txtKST.Height = 20
        Me.txtKST.ist_PNR_Feld = False
        Me.txtKST.ItemWidth = 90
        Me.txtKST.Label = "KST:"
        Me.txtKST.LabelDrawShortcuts = True
        Me.txtKST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtKST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtKST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtKST.LabelWidth = 35
        Me.txtKST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtKST.MaxLength = 4
        Me.txtKST.Name = "txtKST"
        Me.txtKST.NewLine = False
        Me.txtKST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtDES
        '
        Me.txtDES.Beschreibung_OnScreen_Tastatur = "DES:"
        Me.txtDES.Height = 20
        Me.txtDES.ist_PNR_Feld = False
        Me.txtDES.ItemWidth = 90
        Me.txtDES.Label = "DES:"
        Me.txtDES.LabelDrawShortcuts = True
        Me.txtDES.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtDES.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtDES.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtDES.LabelWidth = 35
        Me.txtDES.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtDES.MaxLength = 4
        Me.txtDES.Name = "txtDES"
        Me.txtDES.NewLine = False
        Me.txtDES.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 8
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'cmbAltNeu
        '
        Me.cmbAltNeu.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbAltNeu.Height = 20
        Me.cmbAltNeu.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.cmbAltNeu.ItemWidth = 305
        Me.cmbAltNeu.Label = " "
        Me.cmbAltNeu.LabelDrawShortcuts = True
        Me.cmbAltNeu.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbAltNeu.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbAltNeu.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbAltNeu.LabelWidth = 70
        Me.cmbAltNeu.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbAltNeu.Name = "cmbAltNeu"
        Me.cmbAltNeu.SelectedIndex = 0
        Me.cmbAltNeu.StringData = New String() {"Alt- und Neupunkte zeigen", "nur Neupunkte zeigen", "nur Altpunkte zeigen"}
        Me.cmbAltNeu.Text = "Alt- und Neupunkte zeigen"
        Me.cmbAltNeu.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 2
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        '
        'chkLST_nur_aktuelle
        '
        Me.chkLST_nur_aktuelle.Checked = True
        Me.chkLST_nur_aktuelle.FitToHeight = True
        Me.chkLST_nur_aktuelle.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.chkLST_nur_aktuelle.Label = " "
        Me.chkLST_nur_aktuelle.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.chkLST_nur_aktuelle.LabelWidth = 70
        Me.chkLST_nur_aktuelle.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.chkLST_nur_aktuelle.Name = "chkLST_nur_aktuelle"
        Me.chkLST_nur_aktuelle.Text = "nur aktuell eingestellte LSTs"
        Me.chkLST_nur_aktuelle.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.chkLST_nur_aktuelle.ThreeState = False
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 2
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'chkGenau
        '
        Me.chkGenau.FitToHeight = True
        Me.chkGenau.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.All
        Me.chkGenau.Label = " "
        Me.chkGenau.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.chkGenau.LabelWidth = 70
        Me.chkGenau.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.chkGenau.Name = "chkGenau"
        Me.chkGenau.Text = "genaue Entsprechung"
        Me.chkGenau.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.chkGenau.ThreeState = False
        '
        'frmFilter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFilter"
        Me.Text = "Filter"
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdReset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtPNR As ItemTextBox_MideVo
    Friend WithEvents txtOA As ItemTextBox_MideVo
    Friend WithEvents txtABM As ItemTextBox_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderFilter As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkGenau As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdReset As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents txtSY As ItemTextBox_MideVo
    Friend WithEvents txtPNR_bis As ItemTextBox_MideVo
    Friend WithEvents txtGST As ItemTextBox_MideVo
    Friend WithEvents txtKST As ItemTextBox_MideVo
    Friend WithEvents txtDES As ItemTextBox_MideVo
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbLST As ItemCombobox_MideVo
    Friend WithEvents cmbHST As ItemCombobox_MideVo
    Friend WithEvents chkLST_nur_aktuelle As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdPNR_von_Vervollständigen As ItemLink_MideVo
    Friend WithEvents cmdPNR_bis_Vervollständigen As ItemLink_MideVo
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbAltNeu As ItemCombobox_MideVo
End Class
