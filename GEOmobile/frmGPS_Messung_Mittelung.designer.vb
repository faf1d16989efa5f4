<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGPS_Messung_Mittelung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGPS_Messung_Mittelung))
        Me.DetailView1 = New DetailView_MideVo
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item
        Me.itmPNR = New Renvaren.Controls.DetailView.Item
        Me.Item4 = New Renvaren.Controls.DetailView.Item
        Me.itmMittel_Y = New Renvaren.Controls.DetailView.Item
        Me.itmMittel_X = New Renvaren.Controls.DetailView.Item
        Me.itmMittel_Z = New Renvaren.Controls.DetailView.Item
        Me.Item3 = New Renvaren.Controls.DetailView.Item
        Me.itmDifferenzen = New Renvaren.Controls.DetailView.Item
        Me.Item5 = New Renvaren.Controls.DetailView.Item
        Me.itmGrößteAbweichung = New Renvaren.Controls.DetailView.Item
        Me.Item1 = New Renvaren.Controls.DetailView.Item
        Me.itmAltpunkt = New Renvaren.Controls.DetailView.Item
        Me.Item2 = New Renvaren.Controls.DetailView.Item
        Me.itmDelta_Y = New Renvaren.Controls.DetailView.Item
        Me.itmDelta_X = New Renvaren.Controls.DetailView.Item
        Me.itmDelta_S = New Renvaren.Controls.DetailView.Item
        Me.itmDelta_Z = New Renvaren.Controls.DetailView.Item
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo
        Me.Grid_Punkte = New Renvaren.Controls.SmartGrid.SmartGrid
        Me.Hinweis = New Renvaren.Controls.SmartGrid.Column
        Me.Aktiv = New Renvaren.Controls.SmartGrid.Column
        Me.dY = New Renvaren.Controls.SmartGrid.Column
        Me.dX = New Renvaren.Controls.SmartGrid.Column
        Me.dZ = New Renvaren.Controls.SmartGrid.Column
        Me.Messung = New Renvaren.Controls.SmartGrid.Column
        Me.Y = New Renvaren.Controls.SmartGrid.Column
        Me.X = New Renvaren.Controls.SmartGrid.Column
        Me.Z = New Renvaren.Controls.SmartGrid.Column
        Me.VScrollBar1 = New Renvaren.Controls.ScrollBar.VScrollBar
        Me.ScrollBarButton1 = New Renvaren.Controls.ScrollBar.ScrollBarButton
        Me.ScrollBarThumb1 = New Renvaren.Controls.ScrollBar.ScrollBarThumb
        Me.HScrollBar1 = New Renvaren.Controls.ScrollBar.HScrollBar
        Me.StyleTitel = New Renvaren.Controls.SmartGrid.Style
        Me.StyleText = New Renvaren.Controls.SmartGrid.Style
        Me.StyleHinweis = New Renvaren.Controls.SmartGrid.Style
        Me.StyleHinweisOK = New Renvaren.Controls.SmartGrid.Style
        Me.cmdKoordinaten_oder_Differenzen = New MideVo_Controls.ImageButton_MideVo
        Me.Item6 = New Renvaren.Controls.DetailView.Item
        Me.itmWarnhinweis = New Renvaren.Controls.DetailView.Item
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grid_Punkte.SuspendLayout()
        CType(Me.cmdKoordinaten_oder_Differenzen, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.DetailView1.Items.Add(Me.itmPNR)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.itmMittel_Y)
        Me.DetailView1.Items.Add(Me.itmMittel_X)
        Me.DetailView1.Items.Add(Me.itmMittel_Z)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.itmDifferenzen)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.itmGrößteAbweichung)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.itmWarnhinweis)
        Me.DetailView1.Items.Add(Me.Item6)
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
        Me.HeaderTitel.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.HeaderTitel.Label = "Punkt mitteln"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        '
        'itmPNR
        '
        Me.itmPNR.Enabled = False
        Me.itmPNR.Height = 14
        Me.itmPNR.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmPNR.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmPNR.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.itmPNR.LabelHeight = 0
        Me.itmPNR.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmPNR.Name = "itmPNR"
        Me.itmPNR.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.itmPNR.Text = "gemittelte Koordinaten zu Punkt:"
        Me.itmPNR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmPNR.TextFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.itmPNR.Visible = False
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 1
        Me.Item4.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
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
        Me.itmMittel_Y.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmMittel_Y.ItemWidth = 115
        Me.itmMittel_Y.Label = "Y:"
        Me.itmMittel_Y.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmMittel_Y.LabelWidth = 14
        Me.itmMittel_Y.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmMittel_Y.Name = "itmMittel_Y"
        Me.itmMittel_Y.Text = "1234123.456"
        Me.itmMittel_Y.TextForeColor = System.Drawing.Color.DarkRed
        Me.itmMittel_Y.Visible = False
        '
        'itmMittel_X
        '
        Me.itmMittel_X.Height = 12
        Me.itmMittel_X.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmMittel_X.ItemWidth = 115
        Me.itmMittel_X.Label = "X:"
        Me.itmMittel_X.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmMittel_X.LabelWidth = 14
        Me.itmMittel_X.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmMittel_X.Name = "itmMittel_X"
        Me.itmMittel_X.NewLine = False
        Me.itmMittel_X.Text = "1234123.456"
        Me.itmMittel_X.TextForeColor = System.Drawing.Color.DarkRed
        Me.itmMittel_X.Visible = False
        '
        'itmMittel_Z
        '
        Me.itmMittel_Z.Height = 12
        Me.itmMittel_Z.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmMittel_Z.Label = "Z:"
        Me.itmMittel_Z.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmMittel_Z.LabelWidth = 14
        Me.itmMittel_Z.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmMittel_Z.Name = "itmMittel_Z"
        Me.itmMittel_Z.NewLine = False
        Me.itmMittel_Z.Text = "123.456"
        Me.itmMittel_Z.TextForeColor = System.Drawing.Color.DarkRed
        Me.itmMittel_Z.Visible = False
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 3
        Me.Item3.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item3.Name = "Item3"
        '
        'itmDifferenzen
        '
        Me.itmDifferenzen.Enabled = False
        Me.itmDifferenzen.Height = 14
        Me.itmDifferenzen.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmDifferenzen.LabelHeight = 0
        Me.itmDifferenzen.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmDifferenzen.Name = "itmDifferenzen"
        Me.itmDifferenzen.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.itmDifferenzen.Text = "Differenzen zum Mittel:"
        Me.itmDifferenzen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDifferenzen.TextFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 98
        Me.Item5.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item5.Name = "Item5"
        '
        'itmGrößteAbweichung
        '
        Me.itmGrößteAbweichung.Enabled = False
        Me.itmGrößteAbweichung.Height = 14
        Me.itmGrößteAbweichung.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmGrößteAbweichung.Label = "! = größte Abweichung:"
        Me.itmGrößteAbweichung.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmGrößteAbweichung.LabelWidth = 140
        Me.itmGrößteAbweichung.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmGrößteAbweichung.Name = "itmGrößteAbweichung"
        Me.itmGrößteAbweichung.Text = "10,123 (Messung 00 <-> 99)"
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 3
        Me.Item1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item1.Name = "Item1"
        '
        'itmAltpunkt
        '
        Me.itmAltpunkt.Enabled = False
        Me.itmAltpunkt.Height = 14
        Me.itmAltpunkt.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmAltpunkt.LabelHeight = 0
        Me.itmAltpunkt.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmAltpunkt.Name = "itmAltpunkt"
        Me.itmAltpunkt.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.itmAltpunkt.Tag = ""
        Me.itmAltpunkt.Text = "Differenzen zum Altpunkt:"
        Me.itmAltpunkt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmAltpunkt.TextFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 1
        Me.Item2.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item2.Name = "Item2"
        Me.Item2.Visible = False
        '
        'itmDelta_Y
        '
        Me.itmDelta_Y.Enabled = False
        Me.itmDelta_Y.Height = 14
        Me.itmDelta_Y.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmDelta_Y.ItemWidth = 80
        Me.itmDelta_Y.Label = "ΔY:"
        Me.itmDelta_Y.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDelta_Y.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmDelta_Y.LabelHeight = 14
        Me.itmDelta_Y.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmDelta_Y.Name = "itmDelta_Y"
        Me.itmDelta_Y.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.itmDelta_Y.Text = "123.456"
        Me.itmDelta_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'itmDelta_X
        '
        Me.itmDelta_X.Enabled = False
        Me.itmDelta_X.Height = 14
        Me.itmDelta_X.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmDelta_X.ItemWidth = 80
        Me.itmDelta_X.Label = "ΔX:"
        Me.itmDelta_X.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDelta_X.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmDelta_X.LabelHeight = 14
        Me.itmDelta_X.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmDelta_X.Name = "itmDelta_X"
        Me.itmDelta_X.NewLine = False
        Me.itmDelta_X.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.itmDelta_X.Text = "123.456"
        Me.itmDelta_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'itmDelta_S
        '
        Me.itmDelta_S.Enabled = False
        Me.itmDelta_S.Height = 14
        Me.itmDelta_S.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmDelta_S.ItemWidth = 80
        Me.itmDelta_S.Label = "ΔS:"
        Me.itmDelta_S.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDelta_S.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmDelta_S.LabelHeight = 14
        Me.itmDelta_S.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmDelta_S.Name = "itmDelta_S"
        Me.itmDelta_S.NewLine = False
        Me.itmDelta_S.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.itmDelta_S.Text = "123.456"
        Me.itmDelta_S.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'itmDelta_Z
        '
        Me.itmDelta_Z.Enabled = False
        Me.itmDelta_Z.Height = 14
        Me.itmDelta_Z.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmDelta_Z.ItemWidth = 80
        Me.itmDelta_Z.Label = "ΔZ:"
        Me.itmDelta_Z.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmDelta_Z.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmDelta_Z.LabelHeight = 14
        Me.itmDelta_Z.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmDelta_Z.Name = "itmDelta_Z"
        Me.itmDelta_Z.NewLine = False
        Me.itmDelta_Z.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.itmDelta_Z.Text = "123.456"
        Me.itmDelta_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        Me.cmdOK.Location = New System.Drawing.Point(144, 213)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(173, 24)
        Me.cmdOK.TabIndex = 62
        Me.cmdOK.Text = "Mittel bilden"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Grid_Punkte
        '
        Me.Grid_Punkte.Columns.Add(Me.Hinweis)
        Me.Grid_Punkte.Columns.Add(Me.Aktiv)
        Me.Grid_Punkte.Columns.Add(Me.dY)
        Me.Grid_Punkte.Columns.Add(Me.dX)
        Me.Grid_Punkte.Columns.Add(Me.dZ)
        Me.Grid_Punkte.Columns.Add(Me.Messung)
        Me.Grid_Punkte.Columns.Add(Me.Y)
        Me.Grid_Punkte.Columns.Add(Me.X)
        Me.Grid_Punkte.Columns.Add(Me.Z)
        Me.Grid_Punkte.Controls.Add(Me.VScrollBar1)
        Me.Grid_Punkte.Controls.Add(Me.HScrollBar1)
        Me.Grid_Punkte.FullRowSelect = True
        Me.Grid_Punkte.HeaderVistaStyle = True
        Me.Grid_Punkte.HScrollBar = Me.HScrollBar1
        Me.Grid_Punkte.Location = New System.Drawing.Point(0, 38)
        Me.Grid_Punkte.Name = "Grid_Punkte"
        Me.Grid_Punkte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(16, New String() {"!", "1", "0,010", "0,025", "0,050", "99 (12:43 Uhr)"}))
        Me.Grid_Punkte.SelectionVistaStyle = True
        Me.Grid_Punkte.Size = New System.Drawing.Size(320, 90)
        Me.Grid_Punkte.Styles.Add(Me.StyleTitel)
        Me.Grid_Punkte.Styles.Add(Me.StyleText)
        Me.Grid_Punkte.Styles.Add(Me.StyleHinweis)
        Me.Grid_Punkte.Styles.Add(Me.StyleHinweisOK)
        Me.Grid_Punkte.TabIndex = 63
        Me.Grid_Punkte.VScrollBar = Me.VScrollBar1
        '
        'Hinweis
        '
        Me.Hinweis.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        Me.Hinweis.AlternatingStyle = "StyleHinweis"
        Me.Hinweis.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
        Me.Hinweis.GridLine = False
        Me.Hinweis.HeaderStyle = "StyleTitel"
        Me.Hinweis.MinimumWidth = 10
        Me.Hinweis.Name = "Hinweis"
        Me.Hinweis.SelectionStyle = "StyleHinweis"
        Me.Hinweis.Style = "StyleHinweis"
        Me.Hinweis.Width = 10
        '
        'Aktiv
        '
        Me.Aktiv.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        Me.Aktiv.AlternatingStyle = "StyleText"
        Me.Aktiv.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.Aktiv.CellEdit = Renvaren.Controls.SmartGrid.CellEditType.ReadOnlyCheckBox
        Me.Aktiv.EditMode = Renvaren.Controls.SmartGrid.EditMode.ReadOnly
        Me.Aktiv.HeaderStyle = "StyleTitel"
        Me.Aktiv.HeaderText = "aktiv"
        Me.Aktiv.MinimumWidth = 38
        Me.Aktiv.Name = "Aktiv"
        Me.Aktiv.SelectionStyle = "StyleText"
        Me.Aktiv.Style = "StyleText"
        Me.Aktiv.Width = 38
        '
        'dY
        '
        Me.dY.AlternatingStyle = "StyleText"
        Me.dY.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.dY.FillWeight = 50.0!
        Me.dY.HeaderStyle = "StyleTitel"
        Me.dY.HeaderText = "ΔY"
        Me.dY.MinimumWidth = 55
        Me.dY.Name = "dY"
        Me.dY.SelectionStyle = "StyleText"
        Me.dY.Style = "StyleText"
        Me.dY.Width = 55
        '
        'dX
        '
        Me.dX.AlternatingStyle = "StyleText"
        Me.dX.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.dX.FillWeight = 50.0!
        Me.dX.HeaderStyle = "StyleTitel"
        Me.dX.HeaderText = "ΔX"
        Me.dX.MinimumWidth = 55
        Me.dX.Name = "dX"
        Me.dX.SelectionStyle = "StyleText"
        Me.dX.Style = "StyleText"
        Me.dX.Width = 55
        '
        'dZ
        '
        Me.dZ.AlternatingStyle = "StyleText"
        Me.dZ.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.dZ.FillWeight = 50.0!
        Me.dZ.HeaderStyle = "StyleTitel"
        Me.dZ.HeaderText = "ΔZ"
        Me.dZ.MinimumWidth = 55
        Me.dZ.Name = "dZ"
        Me.dZ.SelectionStyle = "StyleText"
        Me.dZ.Style = "StyleText"
        Me.dZ.Width = 55
        '
        'Messung
        '
        Me.Messung.AlternatingStyle = "StyleText"
        Me.Messung.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
        Me.Messung.FillWeight = 50.0!
        Me.Messung.HeaderStyle = "StyleTitel"
        Me.Messung.HeaderText = "Messung"
        Me.Messung.MinimumWidth = 70
        Me.Messung.Name = "Messung"
        Me.Messung.SelectionStyle = "StyleText"
        Me.Messung.Style = "StyleText"
        Me.Messung.Width = 105
        '
        'Y
        '
        Me.Y.AlternatingStyle = "StyleText"
        Me.Y.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
        Me.Y.FillWeight = 50.0!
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
        Me.X.FillWeight = 50.0!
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
        Me.Z.FillWeight = 50.0!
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
        Me.VScrollBar1.LargeChange = 0
        Me.VScrollBar1.Location = New System.Drawing.Point(308, 0)
        Me.VScrollBar1.Maximum = 0
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(12, 90)
        Me.VScrollBar1.SmallChange = 0
        Me.VScrollBar1.TabIndex = 77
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
        'HScrollBar1
        '
        Me.HScrollBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HScrollBar1.ExtensionHeight = 12
        Me.HScrollBar1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.HScrollBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HScrollBar1.LargeChange = 310
        Me.HScrollBar1.LeftButton = Me.ScrollBarButton1
        Me.HScrollBar1.Location = New System.Drawing.Point(0, 96)
        Me.HScrollBar1.Maximum = 309
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.RightButton = Me.ScrollBarButton1
        Me.HScrollBar1.Size = New System.Drawing.Size(320, 12)
        Me.HScrollBar1.SmallChange = 16
        Me.HScrollBar1.TabIndex = 65
        Me.HScrollBar1.TabStop = False
        Me.HScrollBar1.Thumb = Me.ScrollBarThumb1
        '
        'StyleTitel
        '
        Me.StyleTitel.AutoTransparent = True
        Me.StyleTitel.DisabledColor = System.Drawing.Color.Silver
        Me.StyleTitel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StyleTitel.Name = "StyleTitel"
        Me.StyleTitel.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.Centered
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
        Me.StyleHinweis.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.StyleHinweis.ForeColor = System.Drawing.Color.Red
        Me.StyleHinweis.Name = "StyleHinweis"
        Me.StyleHinweis.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'StyleHinweisOK
        '
        Me.StyleHinweisOK.AutoTransparent = True
        Me.StyleHinweisOK.DisabledColor = System.Drawing.Color.Silver
        Me.StyleHinweisOK.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.StyleHinweisOK.ForeColor = System.Drawing.Color.Black
        Me.StyleHinweisOK.Name = "StyleHinweisOK"
        Me.StyleHinweisOK.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'cmdKoordinaten_oder_Differenzen
        '
        Me.cmdKoordinaten_oder_Differenzen.BackColor = System.Drawing.Color.Silver
        Me.cmdKoordinaten_oder_Differenzen.BorderColor = System.Drawing.Color.Black
        Me.cmdKoordinaten_oder_Differenzen.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdKoordinaten_oder_Differenzen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdKoordinaten_oder_Differenzen.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmdKoordinaten_oder_Differenzen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdKoordinaten_oder_Differenzen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, CType(0, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdKoordinaten_oder_Differenzen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, CType(1, Renvaren.Controls.OutlookControls.FillDirection))
        Me.cmdKoordinaten_oder_Differenzen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdKoordinaten_oder_Differenzen.ImageAlignment = CType(3, Renvaren.Controls.OutlookControls.Alignment)
        Me.cmdKoordinaten_oder_Differenzen.Location = New System.Drawing.Point(3, 213)
        Me.cmdKoordinaten_oder_Differenzen.Name = "cmdKoordinaten_oder_Differenzen"
        Me.cmdKoordinaten_oder_Differenzen.Rechtsklick_möglich = False
        Me.cmdKoordinaten_oder_Differenzen.Size = New System.Drawing.Size(85, 24)
        Me.cmdKoordinaten_oder_Differenzen.TabIndex = 64
        Me.cmdKoordinaten_oder_Differenzen.Text = "Y / X / Z"
        Me.cmdKoordinaten_oder_Differenzen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 3
        Me.Item6.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item6.Name = "Item6"
        '
        'itmWarnhinweis
        '
        Me.itmWarnhinweis.Height = 14
        Me.itmWarnhinweis.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.itmWarnhinweis.LabelHeight = 0
        Me.itmWarnhinweis.LineAlign = CType(1, Renvaren.Controls.DetailView.VerticalAlignment)
        Me.itmWarnhinweis.Name = "itmWarnhinweis"
        Me.itmWarnhinweis.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        Me.itmWarnhinweis.Text = "ACHTUNG: Zeitunterschreitung!"
        Me.itmWarnhinweis.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmWarnhinweis.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmWarnhinweis.TextForeColor = System.Drawing.Color.Red
        Me.itmWarnhinweis.Visible = False
        '
        'frmGPS_Messung_Mittelung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdKoordinaten_oder_Differenzen)
        Me.Controls.Add(Me.Grid_Punkte)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGPS_Messung_Mittelung"
        Me.Text = "frmPolarpunktberechnung_Orientierung"
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grid_Punkte.ResumeLayout(False)
        CType(Me.cmdKoordinaten_oder_Differenzen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents itmMittel_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmMittel_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmMittel_Z As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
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
    Friend WithEvents Messung As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmGrößteAbweichung As Renvaren.Controls.DetailView.Item
    Friend WithEvents Hinweis As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents StyleHinweis As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents itmAltpunkt As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmDelta_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmDelta_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmDelta_S As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmDelta_Z As Renvaren.Controls.DetailView.Item
    Friend WithEvents Y As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents X As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Z As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents cmdKoordinaten_oder_Differenzen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents StyleHinweisOK As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents VScrollBar1 As Renvaren.Controls.ScrollBar.VScrollBar
    Friend WithEvents HScrollBar1 As Renvaren.Controls.ScrollBar.HScrollBar
    Friend WithEvents ScrollBarButton1 As Renvaren.Controls.ScrollBar.ScrollBarButton
    Friend WithEvents ScrollBarThumb1 As Renvaren.Controls.ScrollBar.ScrollBarThumb
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmWarnhinweis As Renvaren.Controls.DetailView.Item
End Class
