Partial Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As New ComponentModel.ComponentResourceManager(GetType(frmGPS_Messung))
        '
        'txtAntennenhöhe
        '
        Me.txtAntennenhöhe.NewLine = False
        Me.txtAntennenhöhe.NoneText = ""
        Me.txtAntennenhöhe.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtAntennenhöhe.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'txtKQ_2D_3D
        '
        Me.txtKQ_2D_3D.Height = 14
        Me.txtKQ_2D_3D.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtKQ_2D_3D.Label = "2D KQ:"
        Me.txtKQ_2D_3D.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtKQ_2D_3D.LabelWidth = 40
        Me.txtKQ_2D_3D.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtKQ_2D_3D.Name = "txtKQ_2D_3D"
        Me.txtKQ_2D_3D.NewLine = False
        Me.txtKQ_2D_3D.Text = "-"
        '
        'txtDOP
        '
        Me.txtDOP.Height = 14
        Me.txtDOP.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtDOP.Label = "PDOP:"
        Me.txtDOP.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtDOP.LabelWidth = 260
        Me.txtDOP.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtDOP.Name = "txtDOP"
        Me.txtDOP.Text = "-"
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 1
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        Me.Item2.Visible = False
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 3
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        Me.Item3.Visible = False
        '
        'Item43
        '
        Me.Item43.Enabled = False
        Me.Item43.Height = 4
        Me.Item43.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item43.Name = "Item43"
        '
        'txtBemerkungZielpunkt
        '
        Me.txtBemerkungZielpunkt.Beschreibung_OnScreen_Tastatur = "Bemerkung:"
        Me.txtBemerkungZielpunkt.Disto_unterstützt = True
        Me.txtBemerkungZielpunkt.Height = 19
        Me.txtBemerkungZielpunkt.ist_PNR_Feld = False
        Me.txtBemerkungZielpunkt.ItemWidth = 240
        Me.txtBemerkungZielpunkt.Label = "&Bemerkung:"
        Me.txtBemerkungZielpunkt.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkungZielpunkt.LabelDrawShortcuts = True
        Me.txtBemerkungZielpunkt.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtBemerkungZielpunkt.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtBemerkungZielpunkt.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtBemerkungZielpunkt.LabelWidth = 72
        Me.txtBemerkungZielpunkt.Name = "txtBemerkungZielpunkt"
        Me.txtBemerkungZielpunkt.PNR_AltNeu_Einfärbung = False
        Me.txtBemerkungZielpunkt.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 1
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item7.Name = "Item7"
        '
        'txtSY
        '
        Me.txtSY.Beschreibung_OnScreen_Tastatur = "SY:"
        Me.txtSY.Disto_unterstützt = False
        Me.txtSY.Height = 19
        Me.txtSY.ist_PNR_Feld = False
        Me.txtSY.ItemWidth = 120
        Me.txtSY.Label = "S&Y:"
        Me.txtSY.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSY.LabelDrawShortcuts = True
        Me.txtSY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSY.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtSY.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtSY.LabelWidth = 30
        Me.txtSY.MaxLength = 8
        Me.txtSY.Name = "txtSY"
        Me.txtSY.PNR_AltNeu_Einfärbung = False
        Me.txtSY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtABM
        '
        Me.txtABM.AllowNoneValue = True
        Me.txtABM.Beschreibung_OnScreen_Tastatur = "ABM:"
        Me.txtABM.Disto_unterstützt = False
        Me.txtABM.Height = 19
        Me.txtABM.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtABM.ItemWidth = 100
        Me.txtABM.Label = "AB&M:"
        Me.txtABM.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtABM.LabelDrawShortcuts = True
        Me.txtABM.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtABM.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtABM.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtABM.LabelWidth = 30
        Me.txtABM.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtABM.Name = "txtABM"
        Me.txtABM.NewLine = False
        Me.txtABM.NoneText = ""
        Me.txtABM.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtABM.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'Item46
        '
        Me.Item46.Enabled = False
        Me.Item46.Height = 1
        Me.Item46.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item46.Name = "Item46"
        '
        'txtGST
        '
        Me.txtGST.AllowNoneValue = True
        Me.txtGST.Beschreibung_OnScreen_Tastatur = "GST:"
        Me.txtGST.Disto_unterstützt = False
        Me.txtGST.Height = 19
        Me.txtGST.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtGST.ItemWidth = 120
        Me.txtGST.Label = "GS&T:"
        Me.txtGST.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGST.LabelDrawShortcuts = True
        Me.txtGST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtGST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtGST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtGST.LabelWidth = 30
        Me.txtGST.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtGST.Name = "txtGST"
        Me.txtGST.NoneText = ""
        Me.txtGST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtGST.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'txtDES
        '
        Me.txtDES.AllowNoneValue = True
        Me.txtDES.Beschreibung_OnScreen_Tastatur = "DES:"
        Me.txtDES.Disto_unterstützt = False
        Me.txtDES.Height = 19
        Me.txtDES.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDES.ItemWidth = 100
        Me.txtDES.Label = "&DES:"
        Me.txtDES.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDES.LabelDrawShortcuts = True
        Me.txtDES.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtDES.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtDES.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtDES.LabelWidth = 30
        Me.txtDES.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtDES.Name = "txtDES"
        Me.txtDES.NewLine = False
        Me.txtDES.NoneText = ""
        Me.txtDES.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtDES.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'Item47
        '
        Me.Item47.Enabled = False
        Me.Item47.Height = 1
        Me.Item47.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item47.Name = "Item47"
        '
        'txtKST
        '
        Me.txtKST.AllowNoneValue = True
        Me.txtKST.Beschreibung_OnScreen_Tastatur = "KST:"
        Me.txtKST.Disto_unterstützt = False
        Me.txtKST.Height = 19
        Me.txtKST.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKST.ItemWidth = 120
        Me.txtKST.Label = "&KST:"
        Me.txtKST.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKST.LabelDrawShortcuts = True
        Me.txtKST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtKST.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtKST.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtKST.LabelWidth = 30
        Me.txtKST.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtKST.Name = "txtKST"
        Me.txtKST.NoneText = ""
        Me.txtKST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtKST.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        Me.txtKST.Visible = False
        '
        'txtSH
        '
        Me.txtSH.Beschreibung_OnScreen_Tastatur = "Sollhöhe:"
        Me.txtSH.DecimalPlaces = 3
        Me.txtSH.DisplayFormat = "{0:0.000}"
        Me.txtSH.Disto_unterstützt = False
        Me.txtSH.Height = 19
        Me.txtSH.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSH.ItemWidth = 120
        Me.txtSH.Label = "&SH:"
        Me.txtSH.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSH.LabelDrawShortcuts = True
        Me.txtSH.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSH.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtSH.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtSH.LabelWidth = 30
        Me.txtSH.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtSH.Minimum = New Decimal(New Integer() {9999, 0, 0, -2147483648})
        Me.txtSH.Name = "txtSH"
        Me.txtSH.NoneText = ""
        Me.txtSH.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtSH.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        '
        'cmbOA
        '
        Me.cmbOA.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropdownList
        Me.cmbOA.Height = 19
        Me.cmbOA.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.cmbOA.ItemWidth = 120
        Me.cmbOA.Label = "O&A:"
        Me.cmbOA.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbOA.LabelDrawShortcuts = True
        Me.cmbOA.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbOA.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbOA.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbOA.LabelWidth = 30
        Me.cmbOA.Name = "cmbOA"
        Me.cmbOA.NewLine = False
        Me.cmbOA.StringData = New String() {"", "LageFP", "GrenzPkt", "SicherPkt", "SonstVP", "BesGebP", "BesBWP", "BesTopP"}
        Me.cmbOA.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemAGLinienartOben
        '
        Me.ItemAGLinienartOben.Enabled = False
        Me.ItemAGLinienartOben.Height = 15
        Me.ItemAGLinienartOben.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemAGLinienartOben.Name = "ItemAGLinienartOben"
        Me.ItemAGLinienartOben.Visible = False
        '
        'itmAGLinienart
        '
        Me.itmAGLinienart.Beschreibung_OnScreen_Tastatur = ""
        Me.itmAGLinienart.Disto_unterstützt = False
        Me.itmAGLinienart.Height = 0
        Me.itmAGLinienart.ist_PNR_Feld = False
        Me.itmAGLinienart.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmAGLinienart.ItemWidth = 25
        Me.itmAGLinienart.Label = "LI&N:"
        Me.itmAGLinienart.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.itmAGLinienart.LabelDrawShortcuts = True
        Me.itmAGLinienart.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.itmAGLinienart.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.itmAGLinienart.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.itmAGLinienart.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmAGLinienart.Name = "itmAGLinienart"
        Me.itmAGLinienart.PNR_AltNeu_Einfärbung = False
        Me.itmAGLinienart.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Bar
        Me.itmAGLinienart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmAGLinienart.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.itmAGLinienart.Visible = False
        '
        'ItemAGLinienartUnten
        '
        Me.ItemAGLinienartUnten.Enabled = False
        Me.ItemAGLinienartUnten.Height = 8
        Me.ItemAGLinienartUnten.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemAGLinienartUnten.Name = "ItemAGLinienartUnten"
        Me.ItemAGLinienartUnten.Visible = False
        '
        'Item11
        '
        Me.Item11.Enabled = False
        Me.Item11.Height = 4
        Me.Item11.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item11.Name = "Item11"
        '
        'txtKQ_2D_3D_Hochformat
        '
        Me.txtKQ_2D_3D_Hochformat.Height = 14
        Me.txtKQ_2D_3D_Hochformat.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtKQ_2D_3D_Hochformat.Label = "2D KQ:"
        Me.txtKQ_2D_3D_Hochformat.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtKQ_2D_3D_Hochformat.LabelWidth = 45
        Me.txtKQ_2D_3D_Hochformat.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtKQ_2D_3D_Hochformat.Name = "txtKQ_2D_3D_Hochformat"
        Me.txtKQ_2D_3D_Hochformat.Text = "-"
        Me.txtKQ_2D_3D_Hochformat.Visible = False
        '
        'txtDOP_Hochformat
        '
        Me.txtDOP_Hochformat.Height = 14
        Me.txtDOP_Hochformat.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtDOP_Hochformat.Label = "PDOP:"
        Me.txtDOP_Hochformat.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtDOP_Hochformat.LabelWidth = 45
        Me.txtDOP_Hochformat.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtDOP_Hochformat.Name = "txtDOP_Hochformat"
        Me.txtDOP_Hochformat.Text = "-"
        Me.txtDOP_Hochformat.Visible = False
        '
        'ItemPageBreak2
        '
        Me.ItemPageBreak2.Name = "ItemPageBreak2"
        Me.ItemPageBreak2.Text = "  &Messen"
        '
        'HeaderAbsteckung
        '
        Me.HeaderAbsteckung.Enabled = False
        Me.HeaderAbsteckung.Height = 0
        Me.HeaderAbsteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAbsteckung.Label = "GNSS Messung"
        Me.HeaderAbsteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderAbsteckung.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderAbsteckung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAbsteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderAbsteckung.Name = "HeaderAbsteckung"
        Me.HeaderAbsteckung.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Bar
        Me.HeaderAbsteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderAbsteckungPosition
        '
        Me.HeaderAbsteckungPosition.Enabled = False
        Me.HeaderAbsteckungPosition.Height = 0
        Me.HeaderAbsteckungPosition.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAbsteckungPosition.ItemWidth = 130
        Me.HeaderAbsteckungPosition.Label = "Punkt 1234 von 1234"
        Me.HeaderAbsteckungPosition.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderAbsteckungPosition.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderAbsteckungPosition.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderAbsteckungPosition.Name = "HeaderAbsteckungPosition"
        Me.HeaderAbsteckungPosition.NewLine = False
        Me.HeaderAbsteckungPosition.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Bar
        '
        'Item19
        '
        Me.Item19.Enabled = False
        Me.Item19.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item19.Name = "Item19"
        '
        'cmdPNR_Absteckung
        '
        Me.cmdPNR_Absteckung.ButtonLike = True
        Me.cmdPNR_Absteckung.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdPNR_Absteckung.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdPNR_Absteckung.Height = 18
        Me.cmdPNR_Absteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdPNR_Absteckung.ItemWidth = 85
        Me.cmdPNR_Absteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmdPNR_Absteckung.LabelDrawShortcuts = True
        Me.cmdPNR_Absteckung.LabelHeight = 0
        Me.cmdPNR_Absteckung.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPNR_Absteckung.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdPNR_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.cmdPNR_Absteckung.Name = "cmdPNR_Absteckung"
        Me.cmdPNR_Absteckung.Rechtsklick_möglich = False
        Me.cmdPNR_Absteckung.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Bar
        Me.cmdPNR_Absteckung.Text = "Abst. &PNR"
        Me.cmdPNR_Absteckung.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdPNR_Absteckung.TextDrawShortcuts = True
        Me.cmdPNR_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPNR_Absteckung.TextShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdPNR_Absteckung.TextShortcutForeColor = System.Drawing.Color.Red
        '
        'txtPNR_Absteckung
        '
        Me.txtPNR_Absteckung.Beschreibung_OnScreen_Tastatur = "PNR Absteckung:"
        Me.txtPNR_Absteckung.Disto_unterstützt = False
        Me.txtPNR_Absteckung.Height = 18
        Me.txtPNR_Absteckung.ist_PNR_Feld = True
        Me.txtPNR_Absteckung.ItemWidth = 125
        Me.txtPNR_Absteckung.Label = " "
        Me.txtPNR_Absteckung.LabelDrawShortcuts = True
        Me.txtPNR_Absteckung.LabelHeight = 0
        Me.txtPNR_Absteckung.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_Absteckung.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtPNR_Absteckung.Name = "txtPNR_Absteckung"
        Me.txtPNR_Absteckung.NewLine = False
        Me.txtPNR_Absteckung.PNR_AltNeu_Einfärbung = True
        Me.txtPNR_Absteckung.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Bar
        Me.txtPNR_Absteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemAbst_XY
        '
        Me.ItemAbst_XY.Enabled = False
        Me.ItemAbst_XY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemAbst_XY.ItemWidth = 0
        Me.ItemAbst_XY.Name = "ItemAbst_XY"
        Me.ItemAbst_XY.NewLine = False
        Me.ItemAbst_XY.Visible = False
        '
        'HeaderAbstPkt_Y
        '
        Me.HeaderAbstPkt_Y.Enabled = False
        Me.HeaderAbstPkt_Y.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAbstPkt_Y.Label = "3409005"
        Me.HeaderAbstPkt_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderAbstPkt_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderAbstPkt_Y.Name = "HeaderAbstPkt_Y"
        Me.HeaderAbstPkt_Y.NewLine = False
        '
        'HeaderAbstPkt_X
        '
        Me.HeaderAbstPkt_X.Enabled = False
        Me.HeaderAbstPkt_X.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAbstPkt_X.Label = "5725548"
        Me.HeaderAbstPkt_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderAbstPkt_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderAbstPkt_X.Name = "HeaderAbstPkt_X"
        Me.HeaderAbstPkt_X.NewLine = False
        '
        'Item18
        '
        Me.Item18.Enabled = False
        Me.Item18.Height = 26
        Me.Item18.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item18.Name = "Item18"
        '
        'Item29
        '
        Me.Item29.Enabled = False
        Me.Item29.Height = 0
        Me.Item29.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item29.LabelBackColor = System.Drawing.Color.Black
        Me.Item29.LabelHeight = 1
        Me.Item29.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.Item29.Name = "Item29"
        Me.Item29.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Bar
        '
        'Item14
        '
        Me.Item14.Enabled = False
        Me.Item14.Height = 2
        Me.Item14.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item14.Name = "Item14"
        '
        'txtKQ_2D_3D_Absteckung
        '
        Me.txtKQ_2D_3D_Absteckung.Height = 14
        Me.txtKQ_2D_3D_Absteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtKQ_2D_3D_Absteckung.Label = "2D KQ:"
        Me.txtKQ_2D_3D_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtKQ_2D_3D_Absteckung.LabelWidth = 220
        Me.txtKQ_2D_3D_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtKQ_2D_3D_Absteckung.Name = "txtKQ_2D_3D_Absteckung"
        Me.txtKQ_2D_3D_Absteckung.Text = "-"
        '
        'txtDOP_Absteckung
        '
        Me.txtDOP_Absteckung.Height = 14
        Me.txtDOP_Absteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtDOP_Absteckung.Label = "PDOP:"
        Me.txtDOP_Absteckung.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtDOP_Absteckung.LabelWidth = 220
        Me.txtDOP_Absteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtDOP_Absteckung.Name = "txtDOP_Absteckung"
        Me.txtDOP_Absteckung.Text = "-"
        '
        'Item16
        '
        Me.Item16.Enabled = False
        Me.Item16.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item16.ItemWidth = 32
        Me.Item16.Name = "Item16"
        '
        'txtAbsteckung_Antennenhöhe
        '
        Me.txtAbsteckung_Antennenhöhe.Beschreibung_OnScreen_Tastatur = "Antennenhöhe:"
        Me.txtAbsteckung_Antennenhöhe.DecimalPlaces = 3
        Me.txtAbsteckung_Antennenhöhe.DisplayFormat = "{0:0.000}"
        Me.txtAbsteckung_Antennenhöhe.Disto_unterstützt = True
        Me.txtAbsteckung_Antennenhöhe.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAbsteckung_Antennenhöhe.ItemWidth = 95
        Me.txtAbsteckung_Antennenhöhe.Label = "A&H:"
        Me.txtAbsteckung_Antennenhöhe.LabelDrawShortcuts = True
        Me.txtAbsteckung_Antennenhöhe.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtAbsteckung_Antennenhöhe.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtAbsteckung_Antennenhöhe.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtAbsteckung_Antennenhöhe.LabelWidth = 23
        Me.txtAbsteckung_Antennenhöhe.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtAbsteckung_Antennenhöhe.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtAbsteckung_Antennenhöhe.Name = "txtAbsteckung_Antennenhöhe"
        Me.txtAbsteckung_Antennenhöhe.NewLine = False
        Me.txtAbsteckung_Antennenhöhe.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtAbsteckung_Antennenhöhe.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Left
        Me.txtAbsteckung_Antennenhöhe.UpDownWidth = 0
        '
        'Item31
        '
        Me.Item31.Enabled = False
        Me.Item31.Height = 2
        Me.Item31.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item31.Name = "Item31"
        '
        'Item30
        '
        Me.Item30.Enabled = False
        Me.Item30.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item30.ItemWidth = 40
        Me.Item30.Name = "Item30"
        '
        'HeaderAbsteckungDQPic
        '
        Me.HeaderAbsteckungDQPic.AutoTransparent = True
        Me.HeaderAbsteckungDQPic.Enabled = False
        Me.HeaderAbsteckungDQPic.freie_Positionierung = True
        Me.HeaderAbsteckungDQPic.Image = CType(resources.GetObject("HeaderAbsteckungDQPic.Image"), System.Drawing.Bitmap)
        Me.HeaderAbsteckungDQPic.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAbsteckungDQPic.ItemWidth = 10
        Me.HeaderAbsteckungDQPic.LabelWidth = 0
        Me.HeaderAbsteckungDQPic.Name = "HeaderAbsteckungDQPic"
        Me.HeaderAbsteckungDQPic.NewLine = False
        Me.HeaderAbsteckungDQPic.Stretch_Image = True
        Me.HeaderAbsteckungDQPic.XY_Position_auf_Detailview = New System.Drawing.Rectangle(40, 125, 16, 16)
        '
        'HeaderAbsteckungDQ
        '
        Me.HeaderAbsteckungDQ.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAbsteckungDQ.Label = "ΔQ"
        Me.HeaderAbsteckungDQ.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAbsteckungDQ.LabelWidth = 20
        Me.HeaderAbsteckungDQ.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderAbsteckungDQ.Name = "HeaderAbsteckungDQ"
        Me.HeaderAbsteckungDQ.NewLine = False
        Me.HeaderAbsteckungDQ.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderAbsteckungDLPic
        '
        Me.HeaderAbsteckungDLPic.AutoTransparent = True
        Me.HeaderAbsteckungDLPic.Enabled = False
        Me.HeaderAbsteckungDLPic.freie_Positionierung = True
        Me.HeaderAbsteckungDLPic.Image = CType(resources.GetObject("HeaderAbsteckungDLPic.Image"), System.Drawing.Bitmap)
        Me.HeaderAbsteckungDLPic.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAbsteckungDLPic.ItemWidth = 10
        Me.HeaderAbsteckungDLPic.LabelWidth = 0
        Me.HeaderAbsteckungDLPic.Name = "HeaderAbsteckungDLPic"
        Me.HeaderAbsteckungDLPic.NewLine = False
        Me.HeaderAbsteckungDLPic.Stretch_Image = True
        Me.HeaderAbsteckungDLPic.XY_Position_auf_Detailview = New System.Drawing.Rectangle(130, 125, 16, 16)
        '
        'HeaderAbsteckungDL
        '
        Me.HeaderAbsteckungDL.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAbsteckungDL.Label = "ΔL"
        Me.HeaderAbsteckungDL.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderAbsteckungDL.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAbsteckungDL.LabelWidth = 20
        Me.HeaderAbsteckungDL.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderAbsteckungDL.Name = "HeaderAbsteckungDL"
        Me.HeaderAbsteckungDL.NewLine = False
        Me.HeaderAbsteckungDL.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderAbsteckungDZPic
        '
        Me.HeaderAbsteckungDZPic.AutoTransparent = True
        Me.HeaderAbsteckungDZPic.Enabled = False
        Me.HeaderAbsteckungDZPic.freie_Positionierung = True
        Me.HeaderAbsteckungDZPic.Image = CType(resources.GetObject("HeaderAbsteckungDZPic.Image"), System.Drawing.Bitmap)
        Me.HeaderAbsteckungDZPic.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAbsteckungDZPic.ItemWidth = 10
        Me.HeaderAbsteckungDZPic.LabelWidth = 0
        Me.HeaderAbsteckungDZPic.Name = "HeaderAbsteckungDZPic"
        Me.HeaderAbsteckungDZPic.NewLine = False
        Me.HeaderAbsteckungDZPic.Stretch_Image = True
        Me.HeaderAbsteckungDZPic.XY_Position_auf_Detailview = New System.Drawing.Rectangle(224, 125, 16, 16)
        '
        'HeaderAbsteckungDZ
        '
        Me.HeaderAbsteckungDZ.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.HeaderAbsteckungDZ.Label = "ΔZ"
        Me.HeaderAbsteckungDZ.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderAbsteckungDZ.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAbsteckungDZ.LabelWidth = 20
        Me.HeaderAbsteckungDZ.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderAbsteckungDZ.Name = "HeaderAbsteckungDZ"
        Me.HeaderAbsteckungDZ.NewLine = False
        Me.HeaderAbsteckungDZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderAbsteckungDZ.TextBackColor = System.Drawing.Color.Silver
        Me.HeaderAbsteckungDZ.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item12
        '
        Me.Item12.Enabled = False
        Me.Item12.Height = 4
        Me.Item12.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item12.Name = "Item12"
        '
        'Item22
        '
        Me.Item22.Enabled = False
        Me.Item22.Height = 0
        Me.Item22.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item22.LabelBackColor = System.Drawing.Color.Black
        Me.Item22.LabelHeight = 1
        Me.Item22.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.Item22.Name = "Item22"
        Me.Item22.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Bar
        Me.Item22.TextBackColor = System.Drawing.Color.Black
        '
        'Item44
        '
        Me.Item44.Enabled = False
        Me.Item44.Height = 12
        Me.Item44.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item44.Name = "Item44"
        '
        'txtAbsteckung_SY
        '
        Me.txtAbsteckung_SY.Beschreibung_OnScreen_Tastatur = "SY:"
        Me.txtAbsteckung_SY.Disto_unterstützt = False
        Me.txtAbsteckung_SY.ist_PNR_Feld = False
        Me.txtAbsteckung_SY.ItemWidth = 105
        Me.txtAbsteckung_SY.Label = "S&Y:"
        Me.txtAbsteckung_SY.LabelDrawShortcuts = True
        Me.txtAbsteckung_SY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtAbsteckung_SY.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtAbsteckung_SY.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtAbsteckung_SY.LabelWidth = 30
        Me.txtAbsteckung_SY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtAbsteckung_SY.MaxLength = 8
        Me.txtAbsteckung_SY.Name = "txtAbsteckung_SY"
        Me.txtAbsteckung_SY.PNR_AltNeu_Einfärbung = False
        Me.txtAbsteckung_SY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtAbsteckung_Bemerkung
        '
        Me.txtAbsteckung_Bemerkung.Beschreibung_OnScreen_Tastatur = "Bemerkung:"
        Me.txtAbsteckung_Bemerkung.Disto_unterstützt = True
        Me.txtAbsteckung_Bemerkung.ist_PNR_Feld = False
        Me.txtAbsteckung_Bemerkung.Label = "&Bemerkung:"
        Me.txtAbsteckung_Bemerkung.LabelDrawShortcuts = True
        Me.txtAbsteckung_Bemerkung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtAbsteckung_Bemerkung.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtAbsteckung_Bemerkung.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtAbsteckung_Bemerkung.LabelWidth = 75
        Me.txtAbsteckung_Bemerkung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtAbsteckung_Bemerkung.Name = "txtAbsteckung_Bemerkung"
        Me.txtAbsteckung_Bemerkung.NewLine = False
        Me.txtAbsteckung_Bemerkung.PNR_AltNeu_Einfärbung = False
        Me.txtAbsteckung_Bemerkung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item42
        '
        Me.Item42.Enabled = False
        Me.Item42.Height = 4
        Me.Item42.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item42.Name = "Item42"
        '
        'ItemAbsteckung_Ergebnis_dS
        '
        Me.ItemAbsteckung_Ergebnis_dS.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemAbsteckung_Ergebnis_dS.Label = "ΔS (gem.):"
        Me.ItemAbsteckung_Ergebnis_dS.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ItemAbsteckung_Ergebnis_dS.LabelWidth = 70
        Me.ItemAbsteckung_Ergebnis_dS.Name = "ItemAbsteckung_Ergebnis_dS"
        Me.ItemAbsteckung_Ergebnis_dS.Text = "-12,345"
        Me.ItemAbsteckung_Ergebnis_dS.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ItemAbsteckung_Ergebnis_dS.Visible = False
        '
        'ItemAbsteckung_Ergebnis_dZ
        '
        Me.ItemAbsteckung_Ergebnis_dZ.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemAbsteckung_Ergebnis_dZ.Label = "ΔZ (gem.):"
        Me.ItemAbsteckung_Ergebnis_dZ.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ItemAbsteckung_Ergebnis_dZ.LabelWidth = 70
        Me.ItemAbsteckung_Ergebnis_dZ.Name = "ItemAbsteckung_Ergebnis_dZ"
        Me.ItemAbsteckung_Ergebnis_dZ.Text = "-12,345"
        Me.ItemAbsteckung_Ergebnis_dZ.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ItemAbsteckung_Ergebnis_dZ.Visible = False
        '
        'txtKQ_2D_3D_Absteckung_Hochformat
        '
        Me.txtKQ_2D_3D_Absteckung_Hochformat.Height = 14
        Me.txtKQ_2D_3D_Absteckung_Hochformat.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtKQ_2D_3D_Absteckung_Hochformat.ItemWidth = 140
        Me.txtKQ_2D_3D_Absteckung_Hochformat.Label = "2D KQ:"
        Me.txtKQ_2D_3D_Absteckung_Hochformat.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtKQ_2D_3D_Absteckung_Hochformat.LabelWidth = 45
        Me.txtKQ_2D_3D_Absteckung_Hochformat.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtKQ_2D_3D_Absteckung_Hochformat.Name = "txtKQ_2D_3D_Absteckung_Hochformat"
        Me.txtKQ_2D_3D_Absteckung_Hochformat.Text = "-"
        Me.txtKQ_2D_3D_Absteckung_Hochformat.Visible = False
        '
        'ItemAbsteckung_Ergebnis_dS_Hochformat
        '
        Me.ItemAbsteckung_Ergebnis_dS_Hochformat.Height = 14
        Me.ItemAbsteckung_Ergebnis_dS_Hochformat.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemAbsteckung_Ergebnis_dS_Hochformat.Label = "ΔS:"
        Me.ItemAbsteckung_Ergebnis_dS_Hochformat.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemAbsteckung_Ergebnis_dS_Hochformat.LabelWidth = 30
        Me.ItemAbsteckung_Ergebnis_dS_Hochformat.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.ItemAbsteckung_Ergebnis_dS_Hochformat.Name = "ItemAbsteckung_Ergebnis_dS_Hochformat"
        Me.ItemAbsteckung_Ergebnis_dS_Hochformat.NewLine = False
        Me.ItemAbsteckung_Ergebnis_dS_Hochformat.Visible = False
        '
        'txtDOP_Absteckung_Hochformat
        '
        Me.txtDOP_Absteckung_Hochformat.Height = 14
        Me.txtDOP_Absteckung_Hochformat.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtDOP_Absteckung_Hochformat.ItemWidth = 140
        Me.txtDOP_Absteckung_Hochformat.Label = "PDOP:"
        Me.txtDOP_Absteckung_Hochformat.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtDOP_Absteckung_Hochformat.LabelWidth = 45
        Me.txtDOP_Absteckung_Hochformat.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtDOP_Absteckung_Hochformat.Name = "txtDOP_Absteckung_Hochformat"
        Me.txtDOP_Absteckung_Hochformat.Text = "-"
        Me.txtDOP_Absteckung_Hochformat.Visible = False
        '
        'ItemAbsteckung_Ergebnis_dZ_Hochformat
        '
        Me.ItemAbsteckung_Ergebnis_dZ_Hochformat.Height = 14
        Me.ItemAbsteckung_Ergebnis_dZ_Hochformat.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemAbsteckung_Ergebnis_dZ_Hochformat.Label = "ΔZ:"
        Me.ItemAbsteckung_Ergebnis_dZ_Hochformat.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemAbsteckung_Ergebnis_dZ_Hochformat.LabelWidth = 30
        Me.ItemAbsteckung_Ergebnis_dZ_Hochformat.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.ItemAbsteckung_Ergebnis_dZ_Hochformat.Name = "ItemAbsteckung_Ergebnis_dZ_Hochformat"
        Me.ItemAbsteckung_Ergebnis_dZ_Hochformat.NewLine = False
        Me.ItemAbsteckung_Ergebnis_dZ_Hochformat.Visible = False
        '
        'ItemPic_Satelliten_Summe_Absteckung
        '
        Me.ItemPic_Satelliten_Summe_Absteckung.AutoTransparent = True
        Me.ItemPic_Satelliten_Summe_Absteckung.Enabled = False
        Me.ItemPic_Satelliten_Summe_Absteckung.freie_Positionierung = True
        Me.ItemPic_Satelliten_Summe_Absteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Satelliten_Summe_Absteckung.Name = "ItemPic_Satelliten_Summe_Absteckung"
        Me.ItemPic_Satelliten_Summe_Absteckung.Stretch_Image = True
        Me.ItemPic_Satelliten_Summe_Absteckung.XY_Position_auf_Detailview = New System.Drawing.Rectangle(130, 0, 32, 16)
        '
        'ItemPic_Antennenstatus_Absteckung
        '
        Me.ItemPic_Antennenstatus_Absteckung.AutoTransparent = True
        Me.ItemPic_Antennenstatus_Absteckung.Enabled = False
        Me.ItemPic_Antennenstatus_Absteckung.freie_Positionierung = True
        Me.ItemPic_Antennenstatus_Absteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Antennenstatus_Absteckung.Name = "ItemPic_Antennenstatus_Absteckung"
        Me.ItemPic_Antennenstatus_Absteckung.NewLine = False
        Me.ItemPic_Antennenstatus_Absteckung.Stretch_Image = True
        Me.ItemPic_Antennenstatus_Absteckung.XY_Position_auf_Detailview = New System.Drawing.Rectangle(165, 0, 16, 16)
        '
        'ItemPic_Datenstatus_Absteckung
        '
        Me.ItemPic_Datenstatus_Absteckung.AutoTransparent = True
        Me.ItemPic_Datenstatus_Absteckung.Enabled = False
        Me.ItemPic_Datenstatus_Absteckung.freie_Positionierung = True
        Me.ItemPic_Datenstatus_Absteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Datenstatus_Absteckung.Name = "ItemPic_Datenstatus_Absteckung"
        Me.ItemPic_Datenstatus_Absteckung.NewLine = False
        Me.ItemPic_Datenstatus_Absteckung.Stretch_Image = True
        Me.ItemPic_Datenstatus_Absteckung.XY_Position_auf_Detailview = New System.Drawing.Rectangle(184, 0, 16, 16)
        '
        'ItemPic_Fix_Absteckung
        '
        Me.ItemPic_Fix_Absteckung.AutoTransparent = True
        Me.ItemPic_Fix_Absteckung.Enabled = False
        Me.ItemPic_Fix_Absteckung.freie_Positionierung = True
        Me.ItemPic_Fix_Absteckung.Image = CType(resources.GetObject("ItemPic_Fix_Absteckung.Image"), System.Drawing.Bitmap)
        Me.ItemPic_Fix_Absteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPic_Fix_Absteckung.Name = "ItemPic_Fix_Absteckung"
        Me.ItemPic_Fix_Absteckung.NewLine = False
        Me.ItemPic_Fix_Absteckung.Stretch_Image = True
        Me.ItemPic_Fix_Absteckung.XY_Position_auf_Detailview = New System.Drawing.Rectangle(280, 78, 32, 32)
        '
        'ItemPageBreak4
        '
        Me.ItemPageBreak4.Name = "ItemPageBreak4"
        Me.ItemPageBreak4.Text = "&Absteckung"
        '
        'HeaderAchsabsteckung
        '
        Me.HeaderAchsabsteckung.Enabled = False
        Me.HeaderAchsabsteckung.Height = 0
        Me.HeaderAchsabsteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAchsabsteckung.Label = "GNSS Messung"
        Me.HeaderAchsabsteckung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderAchsabsteckung.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderAchsabsteckung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderAchsabsteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderAchsabsteckung.Name = "HeaderAchsabsteckung"
        Me.HeaderAchsabsteckung.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Bar
        Me.HeaderAchsabsteckung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderAchsabsteckungPosition
        '
        Me.HeaderAchsabsteckungPosition.Enabled = False
        Me.HeaderAchsabsteckungPosition.Height = 0
        Me.HeaderAchsabsteckungPosition.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderAchsabsteckungPosition.ItemWidth = 130
        Me.HeaderAchsabsteckungPosition.Label = "Punkt 1234 von 1234"
        Me.HeaderAchsabsteckungPosition.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderAchsabsteckungPosition.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.HeaderAchsabsteckungPosition.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderAchsabsteckungPosition.Name = "HeaderAchsabsteckungPosition"
        Me.HeaderAchsabsteckungPosition.NewLine = False
        Me.HeaderAchsabsteckungPosition.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Bar
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 2
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'cmbAchse
        '
        Me.cmbAchse.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropdownList
        Me.cmbAchse.Height = 19
        Me.cmbAchse.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.cmbAchse.ItemWidth = 195
        Me.cmbAchse.Label = "Achse:"
        Me.cmbAchse.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbAchse.LabelDrawShortcuts = True
        Me.cmbAchse.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmbAchse.LabelHeight = 0
        Me.cmbAchse.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbAchse.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbAchse.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.cmbAchse.Name = "cmbAchse"
        Me.cmbAchse.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Bar
        Me.cmbAchse.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item51
        '
        Me.Item51.Enabled = False
        Me.Item51.Height = 4
        Me.Item51.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item51.Name = "Item51"
        '
        'cmdSG_Punkt_A
        '
        Me.cmdSG_Punkt_A.ButtonLike = True
        Me.cmdSG_Punkt_A.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdSG_Punkt_A.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdSG_Punkt_A.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdSG_Punkt_A.ItemWidth = 78
        Me.cmdSG_Punkt_A.LabelDrawShortcuts = True
        Me.cmdSG_Punkt_A.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdSG_Punkt_A.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdSG_Punkt_A.LabelWidth = 0
        Me.cmdSG_Punkt_A.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.cmdSG_Punkt_A.Name = "cmdSG_Punkt_A"
        Me.cmdSG_Punkt_A.Rechtsklick_möglich = False
        Me.cmdSG_Punkt_A.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Button
        Me.cmdSG_Punkt_A.Text = "A. Pkt"
        Me.cmdSG_Punkt_A.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdSG_Punkt_A.TextDrawShortcuts = True
        Me.cmdSG_Punkt_A.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdSG_Punkt_A.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdSG_Punkt_A.TextShortcutForeColor = System.Drawing.Color.White
        '
        'txtSG_Punkt_A
        '
        Me.txtSG_Punkt_A.Beschreibung_OnScreen_Tastatur = "PNR A:"
        Me.txtSG_Punkt_A.Disto_unterstützt = False
        Me.txtSG_Punkt_A.ist_PNR_Feld = True
        Me.txtSG_Punkt_A.ItemWidth = 145
        Me.txtSG_Punkt_A.Label = "-"
        Me.txtSG_Punkt_A.LabelDrawShortcuts = True
        Me.txtSG_Punkt_A.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtSG_Punkt_A.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtSG_Punkt_A.LabelWidth = 0
        Me.txtSG_Punkt_A.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtSG_Punkt_A.MaxLength = 18
        Me.txtSG_Punkt_A.Name = "txtSG_Punkt_A"
        Me.txtSG_Punkt_A.NewLine = False
        Me.txtSG_Punkt_A.PNR_AltNeu_Einfärbung = True
        Me.txtSG_Punkt_A.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Button
        Me.txtSG_Punkt_A.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderSG_Länge1
        '
        Me.HeaderSG_Länge1.Enabled = False
        Me.HeaderSG_Länge1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderSG_Länge1.Label = "Länge (A-E):"
        Me.HeaderSG_Länge1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderSG_Länge1.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.HeaderSG_Länge1.LabelWidth = 80
        Me.HeaderSG_Länge1.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderSG_Länge1.Name = "HeaderSG_Länge1"
        Me.HeaderSG_Länge1.NewLine = False
        '
        'Item21
        '
        Me.Item21.Enabled = False
        Me.Item21.Height = 3
        Me.Item21.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item21.Name = "Item21"
        '
        'cmdSG_Punkt_E
        '
        Me.cmdSG_Punkt_E.ButtonLike = True
        Me.cmdSG_Punkt_E.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdSG_Punkt_E.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdSG_Punkt_E.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdSG_Punkt_E.ItemWidth = 78
        Me.cmdSG_Punkt_E.LabelDrawShortcuts = True
        Me.cmdSG_Punkt_E.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdSG_Punkt_E.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdSG_Punkt_E.LabelWidth = 0
        Me.cmdSG_Punkt_E.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.cmdSG_Punkt_E.Name = "cmdSG_Punkt_E"
        Me.cmdSG_Punkt_E.Rechtsklick_möglich = False
        Me.cmdSG_Punkt_E.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Button
        Me.cmdSG_Punkt_E.Text = "E. Pkt"
        Me.cmdSG_Punkt_E.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdSG_Punkt_E.TextDrawShortcuts = True
        Me.cmdSG_Punkt_E.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdSG_Punkt_E.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdSG_Punkt_E.TextShortcutForeColor = System.Drawing.Color.White
        '
        'txtSG_Punkt_E
        '
        Me.txtSG_Punkt_E.Beschreibung_OnScreen_Tastatur = "PNR E:"
        Me.txtSG_Punkt_E.Disto_unterstützt = False
        Me.txtSG_Punkt_E.ist_PNR_Feld = True
        Me.txtSG_Punkt_E.ItemWidth = 145
        Me.txtSG_Punkt_E.Label = "-"
        Me.txtSG_Punkt_E.LabelDrawShortcuts = True
        Me.txtSG_Punkt_E.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtSG_Punkt_E.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtSG_Punkt_E.LabelWidth = 0
        Me.txtSG_Punkt_E.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtSG_Punkt_E.MaxLength = 18
        Me.txtSG_Punkt_E.Name = "txtSG_Punkt_E"
        Me.txtSG_Punkt_E.NewLine = False
        Me.txtSG_Punkt_E.PNR_AltNeu_Einfärbung = True
        Me.txtSG_Punkt_E.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Button
        Me.txtSG_Punkt_E.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderSG_Länge2
        '
        Me.HeaderSG_Länge2.Enabled = False
        Me.HeaderSG_Länge2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderSG_Länge2.Label = "5725548"
        Me.HeaderSG_Länge2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderSG_Länge2.LabelWidth = 80
        Me.HeaderSG_Länge2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderSG_Länge2.Name = "HeaderSG_Länge2"
        Me.HeaderSG_Länge2.NewLine = False
        '
        'Item25
        '
        Me.Item25.Enabled = False
        Me.Item25.Height = 6
        Me.Item25.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item25.Name = "Item25"
        '
        'HeaderSG_Länge_Hochformat
        '
        Me.HeaderSG_Länge_Hochformat.Enabled = False
        Me.HeaderSG_Länge_Hochformat.Height = 18
        Me.HeaderSG_Länge_Hochformat.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderSG_Länge_Hochformat.Label = "Länge (A-E):"
        Me.HeaderSG_Länge_Hochformat.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.HeaderSG_Länge_Hochformat.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderSG_Länge_Hochformat.LabelWidth = 70
        Me.HeaderSG_Länge_Hochformat.Name = "HeaderSG_Länge_Hochformat"
        Me.HeaderSG_Länge_Hochformat.Text = "5725548"
        Me.HeaderSG_Länge_Hochformat.Visible = False
        '
        'Item28
        '
        Me.Item28.Enabled = False
        Me.Item28.Height = 0
        Me.Item28.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item28.LabelBackColor = System.Drawing.Color.Black
        Me.Item28.LabelHeight = 1
        Me.Item28.Name = "Item28"
        Me.Item28.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Bar
        '
        'Item38
        '
        Me.Item38.Enabled = False
        Me.Item38.Height = 0
        Me.Item38.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item38.Name = "Item38"
        '
        'txtKQ_2D_3D_Achsabsteckung
        '
        Me.txtKQ_2D_3D_Achsabsteckung.Height = 14
        Me.txtKQ_2D_3D_Achsabsteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtKQ_2D_3D_Achsabsteckung.Label = "2D KQ:"
        Me.txtKQ_2D_3D_Achsabsteckung.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtKQ_2D_3D_Achsabsteckung.LabelWidth = 220
        Me.txtKQ_2D_3D_Achsabsteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtKQ_2D_3D_Achsabsteckung.Name = "txtKQ_2D_3D_Achsabsteckung"
        Me.txtKQ_2D_3D_Achsabsteckung.Text = "-"
        '
        'txtDOP_Achsabsteckung
        '
        Me.txtDOP_Achsabsteckung.Height = 14
        Me.txtDOP_Achsabsteckung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtDOP_Achsabsteckung.Label = "PDOP:"
        Me.txtDOP_Achsabsteckung.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtDOP_Achsabsteckung.LabelWidth = 220
        Me.txtDOP_Achsabsteckung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtDOP_Achsabsteckung.Name = "txtDOP_Achsabsteckung"
        Me.txtDOP_Achsabsteckung.Text = "-"
        '
        'txtAchsabsteckung_Antennenhöhe
        '
        Me.txtAchsabsteckung_Antennenhöhe.Beschreibung_OnScreen_Tastatur = "Antennenhöhe:"
        Me.txtAchsabsteckung_Antennenhöhe.DecimalPlaces = 3
        Me.txtAchsabsteckung_Antennenhöhe.DisplayFormat = "{0:0.000}"
        Me.txtAchsabsteckung_Antennenhöhe.Disto_unterstützt = True
    End Sub
End Class
