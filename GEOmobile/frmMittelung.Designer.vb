<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMittelung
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
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.itmPNR = New Renvaren.Controls.DetailView.Item()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.itmMittel_Y = New Renvaren.Controls.DetailView.Item()
        Me.itmMittel_X = New Renvaren.Controls.DetailView.Item()
        Me.itmMittel_Z = New Renvaren.Controls.DetailView.Item()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.itmDifferenzen = New Renvaren.Controls.DetailView.Item()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderGrößteAbweichung = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.itmAltpunkt = New Renvaren.Controls.DetailView.Item()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.itmDelta_Y = New Renvaren.Controls.DetailView.Item()
        Me.itmDelta_X = New Renvaren.Controls.DetailView.Item()
        Me.itmDelta_S = New Renvaren.Controls.DetailView.Item()
        Me.itmDelta_Z = New Renvaren.Controls.DetailView.Item()
        Me.cmdMittelung = New MideVo_Controls.ImageButton_MideVo()
        Me.Grid_Punkte = New Renvaren.Controls.SmartGrid.SmartGrid()
        Me.Hinweis = New Renvaren.Controls.SmartGrid.Column()
        Me.Aktiv = New Renvaren.Controls.SmartGrid.Column()
        Me.dY = New Renvaren.Controls.SmartGrid.Column()
        Me.dX = New Renvaren.Controls.SmartGrid.Column()
        Me.dZ = New Renvaren.Controls.SmartGrid.Column()
        Me.Y = New Renvaren.Controls.SmartGrid.Column()
        Me.X = New Renvaren.Controls.SmartGrid.Column()
        Me.Z = New Renvaren.Controls.SmartGrid.Column()
        Me.VScrollBar1 = New Renvaren.Controls.ScrollBar.VScrollBar()
        Me.HScrollBar1 = New Renvaren.Controls.ScrollBar.HScrollBar()
        Me.StyleTitel = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleText = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleHinweis = New Renvaren.Controls.SmartGrid.Style()
        Me.cmdKoordinaten_oder_Differenzen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAlt = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdNeu = New MideVo_Controls.ImageButton_MideVo()
        Me.ScrollBarThumb1 = New Renvaren.Controls.ScrollBar.ScrollBarThumb()
        Me.ScrollBarButton1 = New Renvaren.Controls.ScrollBar.ScrollBarButton()
        CType(Me.cmdMittelung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grid_Punkte.SuspendLayout()
        CType(Me.cmdKoordinaten_oder_Differenzen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAlt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.TopToBottom)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.itmPNR)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.itmMittel_Y)
        Me.DetailView1.Items.Add(Me.itmMittel_X)
        Me.DetailView1.Items.Add(Me.itmMittel_Z)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.itmDifferenzen)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.HeaderGrößteAbweichung)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.itmAltpunkt)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.itmDelta_Y)
        Me.DetailView1.Items.Add(Me.itmDelta_X)
        Me.DetailView1.Items.Add(Me.itmDelta_S)
        Me.DetailView1.Items.Add(Me.itmDelta_Z)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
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
        Me.HeaderTitel.Label = "Punkt alt / neu / mitteln"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 1
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        Me.Item6.Visible = False
        '
        'itmPNR
        '
        Me.itmPNR.Enabled = False
        Me.itmPNR.Height = 14
        Me.itmPNR.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmPNR.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmPNR.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.itmPNR.LabelHeight = 0
        Me.itmPNR.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmPNR.Name = "itmPNR"
        Me.itmPNR.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.itmPNR.Text = "gemittelte Koordinaten zu Punkt:"
        Me.itmPNR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmPNR.TextFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.itmPNR.Visible = False
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 1
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Item4.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Item4.LabelWidth = 0
        Me.Item4.Name = "Item4"
        Me.Item4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Item4.TextFont = New System.Drawing.Font("Tahoma", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Item4.Visible = False
        '
        'itmMittel_Y
        '
        Me.itmMittel_Y.Height = 12
        Me.itmMittel_Y.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmMittel_Y.ItemWidth = 115
        Me.itmMittel_Y.Label = "Y:"
        Me.itmMittel_Y.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmMittel_Y.LabelWidth = 14
        Me.itmMittel_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmMittel_Y.Name = "itmMittel_Y"
        Me.itmMittel_Y.Text = "1234123.456"
        Me.itmMittel_Y.TextForeColor = System.Drawing.Color.DarkRed
        Me.itmMittel_Y.Visible = False
        '
        'itmMittel_X
        '
        Me.itmMittel_X.Height = 12
        Me.itmMittel_X.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmMittel_X.ItemWidth = 115
        Me.itmMittel_X.Label = "X:"
        Me.itmMittel_X.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmMittel_X.LabelWidth = 14
        Me.itmMittel_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmMittel_X.Name = "itmMittel_X"
        Me.itmMittel_X.NewLine = False
        Me.itmMittel_X.Text = "1234123.456"
        Me.itmMittel_X.TextForeColor = System.Drawing.Color.DarkRed
        Me.itmMittel_X.Visible = False
        '
        'itmMittel_Z
        '
        Me.itmMittel_Z.Height = 12
        Me.itmMittel_Z.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmMittel_Z.Label = "Z:"
        Me.itmMittel_Z.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmMittel_Z.LabelWidth = 14
        Me.itmMittel_Z.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmMittel_Z.Name = "itmMittel_Z"
        Me.itmMittel_Z.NewLine = False
        Me.itmMittel_Z.Text = "123.456"
        Me.itmMittel_Z.TextForeColor = System.Drawing.Color.DarkRed
        Me.itmMittel_Z.Visible = False
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 8
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        Me.Item3.Visible = False
        '
        'itmDifferenzen
        '
        Me.itmDifferenzen.Enabled = False
        Me.itmDifferenzen.Height = 14
        Me.itmDifferenzen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmDifferenzen.LabelHeight = 4
        Me.itmDifferenzen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmDifferenzen.Name = "itmDifferenzen"
        Me.itmDifferenzen.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.itmDifferenzen.Text = "Differenzen zum Mittel:"
        Me.itmDifferenzen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDifferenzen.TextFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 68
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'HeaderGrößteAbweichung
        '
        Me.HeaderGrößteAbweichung.Height = 14
        Me.HeaderGrößteAbweichung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderGrößteAbweichung.Label = "größte Abweichung:"
        Me.HeaderGrößteAbweichung.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderGrößteAbweichung.LabelWidth = 165
        Me.HeaderGrößteAbweichung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.HeaderGrößteAbweichung.Name = "HeaderGrößteAbweichung"
        Me.HeaderGrößteAbweichung.Text = "10,123 (erl.: 0.008)"
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 10
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'itmAltpunkt
        '
        Me.itmAltpunkt.Enabled = False
        Me.itmAltpunkt.Height = 14
        Me.itmAltpunkt.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmAltpunkt.LabelHeight = 0
        Me.itmAltpunkt.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmAltpunkt.Name = "itmAltpunkt"
        Me.itmAltpunkt.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.itmAltpunkt.Tag = ""
        Me.itmAltpunkt.Text = "Differenzen zum Altpunkt:"
        Me.itmAltpunkt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmAltpunkt.TextFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 1
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'itmDelta_Y
        '
        Me.itmDelta_Y.Enabled = False
        Me.itmDelta_Y.Height = 14
        Me.itmDelta_Y.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmDelta_Y.ItemWidth = 80
        Me.itmDelta_Y.Label = "ΔY:"
        Me.itmDelta_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDelta_Y.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmDelta_Y.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmDelta_Y.Name = "itmDelta_Y"
        Me.itmDelta_Y.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.itmDelta_Y.Text = "123.456"
        Me.itmDelta_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'itmDelta_X
        '
        Me.itmDelta_X.Enabled = False
        Me.itmDelta_X.Height = 14
        Me.itmDelta_X.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmDelta_X.ItemWidth = 80
        Me.itmDelta_X.Label = "ΔX:"
        Me.itmDelta_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDelta_X.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmDelta_X.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmDelta_X.Name = "itmDelta_X"
        Me.itmDelta_X.NewLine = False
        Me.itmDelta_X.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.itmDelta_X.Text = "123.456"
        Me.itmDelta_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'itmDelta_S
        '
        Me.itmDelta_S.Enabled = False
        Me.itmDelta_S.Height = 14
        Me.itmDelta_S.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmDelta_S.ItemWidth = 80
        Me.itmDelta_S.Label = "ΔS:"
        Me.itmDelta_S.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDelta_S.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmDelta_S.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmDelta_S.Name = "itmDelta_S"
        Me.itmDelta_S.NewLine = False
        Me.itmDelta_S.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.itmDelta_S.Text = "123.456"
        Me.itmDelta_S.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'itmDelta_Z
        '
        Me.itmDelta_Z.Enabled = False
        Me.itmDelta_Z.Height = 14
        Me.itmDelta_Z.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmDelta_Z.ItemWidth = 80
        Me.itmDelta_Z.Label = "ΔZ:"
        Me.itmDelta_Z.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDelta_Z.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmDelta_Z.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmDelta_Z.Name = "itmDelta_Z"
        Me.itmDelta_Z.NewLine = False
        Me.itmDelta_Z.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.itmDelta_Z.Text = "123.456"
        Me.itmDelta_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdMittelung
        '
        Me.cmdMittelung.BackColor = System.Drawing.Color.Silver
        Me.cmdMittelung.BorderColor = System.Drawing.Color.Black
        Me.cmdMittelung.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Custom
        Me.cmdMittelung.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMittelung.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdMittelung.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdMittelung.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdMittelung.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdMittelung.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMittelung.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdMittelung.Location = New System.Drawing.Point(225, 213)
        Me.cmdMittelung.Name = "cmdMittelung"
        Me.cmdMittelung.Rechtsklick_möglich = False
        Me.cmdMittelung.Size = New System.Drawing.Size(90, 24)
        Me.cmdMittelung.TabIndex = 62
        Me.cmdMittelung.Text = "mitteln"
        Me.cmdMittelung.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Grid_Punkte
        '
        Me.Grid_Punkte.Columns.Add(Me.Hinweis)
        Me.Grid_Punkte.Columns.Add(Me.Aktiv)
        Me.Grid_Punkte.Columns.Add(Me.dY)
        Me.Grid_Punkte.Columns.Add(Me.dX)
        Me.Grid_Punkte.Columns.Add(Me.dZ)
        Me.Grid_Punkte.Columns.Add(Me.Y)
        Me.Grid_Punkte.Columns.Add(Me.X)
        Me.Grid_Punkte.Columns.Add(Me.Z)
        Me.Grid_Punkte.Controls.Add(Me.VScrollBar1)
        Me.Grid_Punkte.Controls.Add(Me.HScrollBar1)
        Me.Grid_Punkte.FullRowSelect = True
        Me.Grid_Punkte.HeaderVistaStyle = True
        Me.Grid_Punkte.HScrollBar = Me.HScrollBar1
        Me.Grid_Punkte.Location = New System.Drawing.Point(0, 40)
        Me.Grid_Punkte.Name = "Grid_Punkte"
        Me.Grid_Punkte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(16, New String() {"alt", "1", "0,010", "0,025", "0,050", "99 (12:43 Uhr)"}))
        Me.Grid_Punkte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(16, New String() {"neu"}))
        Me.Grid_Punkte.SelectionVistaStyle = True
        Me.Grid_Punkte.Size = New System.Drawing.Size(320, 56)
        Me.Grid_Punkte.Styles.Add(Me.StyleTitel)
        Me.Grid_Punkte.Styles.Add(Me.StyleText)
        Me.Grid_Punkte.Styles.Add(Me.StyleHinweis)
        Me.Grid_Punkte.TabIndex = 63
        Me.Grid_Punkte.VScrollBar = Me.VScrollBar1
        '
        'Hinweis
        '
        Me.Hinweis.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        Me.Hinweis.AlternatingStyle = "StyleHinweis"
        Me.Hinweis.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
        Me.Hinweis.GridLine = False
        Me.Hinweis.HeaderStyle = "StyleTitel"
        Me.Hinweis.MinimumWidth = 35
        Me.Hinweis.Name = "Hinweis"
        Me.Hinweis.SelectionStyle = "StyleText"
        Me.Hinweis.Style = "StyleText"
        Me.Hinweis.Width = 37
        '
        'Aktiv
        '
        Me.Aktiv.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        Me.Aktiv.AlternatingStyle = "StyleText"
        Me.Aktiv.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
        Me.Aktiv.CellEdit = Renvaren.Controls.SmartGrid.CellEditType.CheckBox
        Me.Aktiv.EditMode = Renvaren.Controls.SmartGrid.EditMode.Custom
        Me.Aktiv.HeaderStyle = "StyleTitel"
        Me.Aktiv.HeaderText = "aktiv"
        Me.Aktiv.MinimumWidth = 0
        Me.Aktiv.Name = "Aktiv"
        Me.Aktiv.SelectionStyle = "StyleText"
        Me.Aktiv.Style = "StyleText"
        Me.Aktiv.Width = 0
        '
        'dY
        '
        Me.dY.AlternatingStyle = "StyleText"
        Me.dY.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional
        Me.dY.FillWeight = 50.0!
        Me.dY.HeaderStyle = "StyleTitel"
        Me.dY.HeaderText = "ΔY"
        Me.dY.MinimumWidth = 90
        Me.dY.Name = "dY"
        Me.dY.SelectionStyle = "StyleText"
        Me.dY.Style = "StyleText"
        Me.dY.Width = 90
        '
        'dX
        '
        Me.dX.AlternatingStyle = "StyleText"
        Me.dX.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional
        Me.dX.EditMode = Renvaren.Controls.SmartGrid.EditMode.DropDown
        Me.dX.FillWeight = 50.0!
        Me.dX.HeaderStyle = "StyleTitel"
        Me.dX.HeaderText = "ΔX"
        Me.dX.MinimumWidth = 90
        Me.dX.Name = "dX"
        Me.dX.SelectionStyle = "StyleText"
        Me.dX.Style = "StyleText"
        Me.dX.Width = 90
        '
        'dZ
        '
        Me.dZ.AlternatingStyle = "StyleText"
        Me.dZ.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional
        Me.dZ.EditMode = Renvaren.Controls.SmartGrid.EditMode.DropDown
        Me.dZ.FillWeight = 50.0!
        Me.dZ.HeaderStyle = "StyleTitel"
        Me.dZ.HeaderText = "ΔZ"
        Me.dZ.MinimumWidth = 90
        Me.dZ.Name = "dZ"
        Me.dZ.SelectionStyle = "StyleText"
        Me.dZ.Style = "StyleText"
        Me.dZ.Width = 90
        '
        'Y
        '
        Me.Y.AlternatingStyle = "StyleText"
        Me.Y.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
        Me.Y.HeaderStyle = "StyleTitel"
        Me.Y.HeaderText = "Y"
        Me.Y.MinimumWidth = 0
        Me.Y.Name = "Y"
        Me.Y.SelectionStyle = "StyleText"
        Me.Y.Style = "StyleText"
        Me.Y.Width = 0
        '
        'X
        '
        Me.X.AlternatingStyle = "StyleText"
        Me.X.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
        Me.X.HeaderStyle = "StyleTitel"
        Me.X.HeaderText = "X"
        Me.X.MinimumWidth = 0
        Me.X.Name = "X"
        Me.X.SelectionStyle = "StyleText"
        Me.X.Style = "StyleText"
        Me.X.Width = 0
        '
        'Z
        '
        Me.Z.AlternatingStyle = "StyleText"
        Me.Z.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
        Me.Z.HeaderStyle = "StyleTitel"
        Me.Z.HeaderText = "Z"
        Me.Z.MinimumWidth = 0
        Me.Z.Name = "Z"
        Me.Z.SelectionStyle = "StyleText"
        Me.Z.Style = "StyleText"
        Me.Z.Width = 0
        '
        'VScrollBar1
        '
        Me.VScrollBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.VScrollBar1.DownButton = Me.ScrollBarButton1
        Me.VScrollBar1.ExtensionWidth = 12
        Me.VScrollBar1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.VScrollBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.VScrollBar1.LargeChange = 1
        Me.VScrollBar1.Location = New System.Drawing.Point(308, 0)
        Me.VScrollBar1.Maximum = 0
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(12, 56)
        Me.VScrollBar1.TabIndex = 77
        Me.VScrollBar1.TabStop = False
        Me.VScrollBar1.Thumb = Me.ScrollBarThumb1
        Me.VScrollBar1.UpButton = Me.ScrollBarButton1
        '
        'HScrollBar1
        '
        Me.HScrollBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HScrollBar1.ExtensionHeight = 12
        Me.HScrollBar1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.HScrollBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HScrollBar1.LargeChange = 299
        Me.HScrollBar1.Location = New System.Drawing.Point(0, 44)
        Me.HScrollBar1.Maximum = 298
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(320, 12)
        Me.HScrollBar1.SmallChange = 16
        Me.HScrollBar1.TabIndex = 76
        Me.HScrollBar1.TabStop = False
        '
        'StyleTitel
        '
        Me.StyleTitel.AutoTransparent = True
        Me.StyleTitel.DisabledColor = System.Drawing.Color.Silver
        Me.StyleTitel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StyleTitel.Name = "StyleTitel"
        Me.StyleTitel.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleCenter
        '
        'StyleText
        '
        Me.StyleText.AutoTransparent = True
        Me.StyleText.DisabledColor = System.Drawing.Color.Silver
        Me.StyleText.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.StyleText.Name = "StyleText"
        Me.StyleText.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'StyleHinweis
        '
        Me.StyleHinweis.AutoTransparent = True
        Me.StyleHinweis.DisabledColor = System.Drawing.Color.Silver
        Me.StyleHinweis.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.StyleHinweis.ForeColor = System.Drawing.Color.Red
        Me.StyleHinweis.Name = "StyleHinweis"
        Me.StyleHinweis.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'cmdKoordinaten_oder_Differenzen
        '
        Me.cmdKoordinaten_oder_Differenzen.BackColor = System.Drawing.Color.Silver
        Me.cmdKoordinaten_oder_Differenzen.BorderColor = System.Drawing.Color.Black
        Me.cmdKoordinaten_oder_Differenzen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Custom
        Me.cmdKoordinaten_oder_Differenzen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdKoordinaten_oder_Differenzen.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdKoordinaten_oder_Differenzen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdKoordinaten_oder_Differenzen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdKoordinaten_oder_Differenzen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdKoordinaten_oder_Differenzen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdKoordinaten_oder_Differenzen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdKoordinaten_oder_Differenzen.Location = New System.Drawing.Point(115, 180)
        Me.cmdKoordinaten_oder_Differenzen.Name = "cmdKoordinaten_oder_Differenzen"
        Me.cmdKoordinaten_oder_Differenzen.Rechtsklick_möglich = False
        Me.cmdKoordinaten_oder_Differenzen.Size = New System.Drawing.Size(90, 24)
        Me.cmdKoordinaten_oder_Differenzen.TabIndex = 65
        Me.cmdKoordinaten_oder_Differenzen.Text = "Y / X / Z"
        Me.cmdKoordinaten_oder_Differenzen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAlt
        '
        Me.cmdAlt.BackColor = System.Drawing.Color.Silver
        Me.cmdAlt.BorderColor = System.Drawing.Color.Black
        Me.cmdAlt.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Custom
        Me.cmdAlt.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAlt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAlt.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdAlt.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdAlt.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdAlt.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAlt.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdAlt.Location = New System.Drawing.Point(5, 213)
        Me.cmdAlt.Name = "cmdAlt"
        Me.cmdAlt.Rechtsklick_möglich = False
        Me.cmdAlt.Size = New System.Drawing.Size(90, 24)
        Me.cmdAlt.TabIndex = 66
        Me.cmdAlt.Text = "alt"
        Me.cmdAlt.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdNeu
        '
        Me.cmdNeu.BackColor = System.Drawing.Color.Silver
        Me.cmdNeu.BorderColor = System.Drawing.Color.Black
        Me.cmdNeu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Custom
        Me.cmdNeu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdNeu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdNeu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdNeu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdNeu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdNeu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdNeu.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdNeu.Location = New System.Drawing.Point(115, 213)
        Me.cmdNeu.Name = "cmdNeu"
        Me.cmdNeu.Rechtsklick_möglich = False
        Me.cmdNeu.Size = New System.Drawing.Size(90, 24)
        Me.cmdNeu.TabIndex = 67
        Me.cmdNeu.Text = "neu"
        Me.cmdNeu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'ScrollBarThumb1
        '
        Me.ScrollBarThumb1.Color = System.Drawing.Color.Silver
        '
        'ScrollBarButton1
        '
        Me.ScrollBarButton1.Color = System.Drawing.Color.Silver
        '
        'frmMittelung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdNeu)
        Me.Controls.Add(Me.cmdAlt)
        Me.Controls.Add(Me.cmdKoordinaten_oder_Differenzen)
        Me.Controls.Add(Me.Grid_Punkte)
        Me.Controls.Add(Me.cmdMittelung)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMittelung"
        Me.Text = "frmPolarpunktberechnung_Orientierung"
        CType(Me.cmdMittelung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grid_Punkte.ResumeLayout(False)
        CType(Me.cmdKoordinaten_oder_Differenzen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAlt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdNeu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdMittelung As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents itmMittel_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmMittel_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmMittel_Z As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmPNR As Renvaren.Controls.DetailView.Item
    Friend WithEvents Grid_Punkte As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents dY As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents dX As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents dZ As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Aktiv As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents StyleTitel As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents StyleText As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmDifferenzen As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderGrößteAbweichung As Renvaren.Controls.DetailView.Item
    Friend WithEvents Hinweis As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents StyleHinweis As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents itmAltpunkt As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmDelta_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmDelta_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmDelta_S As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmDelta_Z As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdKoordinaten_oder_Differenzen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Y As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents X As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Z As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents cmdAlt As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdNeu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents VScrollBar1 As Renvaren.Controls.ScrollBar.VScrollBar
    Friend WithEvents HScrollBar1 As Renvaren.Controls.ScrollBar.HScrollBar
    Friend WithEvents ScrollBarButton1 As Renvaren.Controls.ScrollBar.ScrollBarButton
    Friend WithEvents ScrollBarThumb1 As Renvaren.Controls.ScrollBar.ScrollBarThumb
End Class
