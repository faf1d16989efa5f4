<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlPunktnavigation
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlPunktnavigation))
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNR_Suche = New ItemTextBox_MideVo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdRechtsEnde = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdLinksAnfang = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.GridPunkte = New Renvaren.Controls.SmartGrid.SmartGrid()
        Me.Column0 = New Renvaren.Controls.SmartGrid.Column()
        Me.Column1 = New Renvaren.Controls.SmartGrid.Column()
        Me.Column2 = New Renvaren.Controls.SmartGrid.Column()
        Me.Style1 = New Renvaren.Controls.SmartGrid.Style()
        Me.Style_Neupunkt = New Renvaren.Controls.SmartGrid.Style()
        Me.Column3 = New Renvaren.Controls.SmartGrid.Column()
        CType(Me.cmdRechtsEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLinksAnfang, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.Horizontal)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.txtPNR_Suche)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(300, 200)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 26
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'txtPNR_Suche
        '
        Me.txtPNR_Suche.Beschreibung_OnScreen_Tastatur = "Punktnummer suchen:"
        Me.txtPNR_Suche.ist_PNR_Feld = True
        Me.txtPNR_Suche.Label = "PNR suchen:"
        Me.txtPNR_Suche.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPNR_Suche.LabelDrawShortcuts = True
        Me.txtPNR_Suche.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR_Suche.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPNR_Suche.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPNR_Suche.LabelWidth = 80
        Me.txtPNR_Suche.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtPNR_Suche.MaxLength = 18
        Me.txtPNR_Suche.Name = "txtPNR_Suche"
        Me.txtPNR_Suche.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 17)
        Me.Label1.Text = "Punkt suchen / Navigieren"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdRechtsEnde
        '
        Me.cmdRechtsEnde.BackColor = System.Drawing.Color.Silver
        Me.cmdRechtsEnde.BorderColor = System.Drawing.Color.Black
        Me.cmdRechtsEnde.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdRechtsEnde.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdRechtsEnde.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdRechtsEnde.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalMiddle)
        Me.cmdRechtsEnde.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalMiddle)
        Me.cmdRechtsEnde.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalMiddle)
        Me.cmdRechtsEnde.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Letzter
        Me.cmdRechtsEnde.ImageDefault = CType(resources.GetObject("cmdRechtsEnde.ImageDefault"), System.Drawing.Image)
        Me.cmdRechtsEnde.ImageLocation = New System.Drawing.Point(6, -1)
        Me.cmdRechtsEnde.ImageVgaDefault = CType(resources.GetObject("cmdRechtsEnde.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdRechtsEnde.Location = New System.Drawing.Point(57, 168)
        Me.cmdRechtsEnde.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdRechtsEnde.Name = "cmdRechtsEnde"
        Me.cmdRechtsEnde.Rechtsklick_möglich = False
        Me.cmdRechtsEnde.Size = New System.Drawing.Size(50, 29)
        Me.cmdRechtsEnde.TabIndex = 11
        Me.cmdRechtsEnde.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdLinksAnfang
        '
        Me.cmdLinksAnfang.BackColor = System.Drawing.Color.Silver
        Me.cmdLinksAnfang.BorderColor = System.Drawing.Color.Black
        Me.cmdLinksAnfang.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdLinksAnfang.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLinksAnfang.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLinksAnfang.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalMiddle)
        Me.cmdLinksAnfang.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalMiddle)
        Me.cmdLinksAnfang.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalMiddle)
        Me.cmdLinksAnfang.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Erster
        Me.cmdLinksAnfang.ImageDefault = CType(resources.GetObject("cmdLinksAnfang.ImageDefault"), System.Drawing.Image)
        Me.cmdLinksAnfang.ImageLocation = New System.Drawing.Point(11, -1)
        Me.cmdLinksAnfang.ImageVgaDefault = CType(resources.GetObject("cmdLinksAnfang.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLinksAnfang.Location = New System.Drawing.Point(3, 168)
        Me.cmdLinksAnfang.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLinksAnfang.Name = "cmdLinksAnfang"
        Me.cmdLinksAnfang.Rechtsklick_möglich = False
        Me.cmdLinksAnfang.Size = New System.Drawing.Size(50, 29)
        Me.cmdLinksAnfang.TabIndex = 10
        Me.cmdLinksAnfang.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdOK.Enabled = False
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalMiddle)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalMiddle)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalMiddle)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.far
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(113, 168)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 20
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.ForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalMiddle)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.VerticalMiddle)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.HorizontalMiddle)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.far
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(208, 168)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAbbrechen.TabIndex = 21
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.near
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'GridPunkte
        '
        Me.GridPunkte.Columns.Add(Me.Column0)
        Me.GridPunkte.Columns.Add(Me.Column1)
        Me.GridPunkte.Columns.Add(Me.Column2)
        Me.GridPunkte.Columns.Add(Me.Column3)
        Me.GridPunkte.FullRowSelect = True
        Me.GridPunkte.GridLineColor = System.Drawing.Color.Silver
        Me.GridPunkte.GridLines = False
        Me.GridPunkte.HeaderBackColor = System.Drawing.Color.WhiteSmoke
        Me.GridPunkte.HeaderVistaStyle = True
        Me.GridPunkte.KeyNavigation = True
        Me.GridPunkte.Location = New System.Drawing.Point(0, 51)
        Me.GridPunkte.Name = "GridPunkte"
        Me.GridPunkte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridPunkte.ScrollHeight = 15
        Me.GridPunkte.ScrollWidth = 15
        Me.GridPunkte.Size = New System.Drawing.Size(300, 111)
        Me.GridPunkte.Styles.Add(Me.Style1)
        Me.GridPunkte.Styles.Add(Me.Style_Neupunkt)
        Me.GridPunkte.TabIndex = 1
        Me.GridPunkte.Text = "SmartGrid1"
        Me.GridPunkte.TouchScrolling = True
        '
        'Column0
        '
        Me.Column0.Alignment = Renvaren.Controls.SmartGrid.Alignment.far
        Me.Column0.AlternatingStyle = "Style1"
        Me.Column0.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.MinimumWidth
        Me.Column0.CustomizeCells = True
        Me.Column0.HeaderText = "Punktnummer"
        Me.Column0.MinimumWidth = 125
        Me.Column0.Name = "Column0"
        Me.Column0.SelectionStyle = "Style1"
        Me.Column0.Style = "Style1"
        Me.Column0.Width = 153
        '
        'Column1
        '
        Me.Column1.Alignment = Renvaren.Controls.SmartGrid.Alignment.far
        Me.Column1.AlternatingStyle = "Style1"
        Me.Column1.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Punktcode"
        Me.Column1.MinimumWidth = 100
        Me.Column1.Name = "Column1"
        Me.Column1.SelectionStyle = "Style1"
        Me.Column1.Style = "Style1"
        Me.Column1.Width = 100
        '
        'Column2
        '
        Me.Column2.Alignment = Renvaren.Controls.SmartGrid.Alignment.far
        Me.Column2.AlternatingStyle = "Style1"
        Me.Column2.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.Column2.CustomizeCells = True
        Me.Column2.HeaderText = "Index"
        Me.Column2.MinimumWidth = 45
        Me.Column2.Name = "Column2"
        Me.Column2.SelectionStyle = "Style1"
        Me.Column2.Style = "Style1"
        Me.Column2.Width = 45
        '
        'Style1
        '
        Me.Style1.ImageAlignment = Renvaren.Controls.SmartGrid.Alignment.near
        Me.Style1.ImagePosition = Renvaren.Controls.SmartGrid.ImagePosition.far
        Me.Style1.Name = "Style1"
        Me.Style1.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.far
        '
        'Style_Neupunkt
        '
        Me.Style_Neupunkt.ForeColor = System.Drawing.Color.Red
        Me.Style_Neupunkt.ImageAlignment = Renvaren.Controls.SmartGrid.Alignment.near
        Me.Style_Neupunkt.ImagePosition = Renvaren.Controls.SmartGrid.ImagePosition.far
        Me.Style_Neupunkt.Name = "Style_Neupunkt"
        Me.Style_Neupunkt.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.far
        '
        'Column3
        '
        Me.Column3.Alignment = Renvaren.Controls.SmartGrid.Alignment.far
        Me.Column3.AlternatingStyle = "Style1"
        Me.Column3.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.Column3.CustomizeCells = True
        Me.Column3.MinimumWidth = 18
        Me.Column3.Name = "Column3"
        Me.Column3.SelectionStyle = "Style1"
        Me.Column3.Style = "Style1"
        Me.Column3.Width = 18
        '
        'ctrlPunktnavigation
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.GridPunkte)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdRechtsEnde)
        Me.Controls.Add(Me.cmdLinksAnfang)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlPunktnavigation"
        Me.Size = New System.Drawing.Size(300, 200)
        CType(Me.cmdRechtsEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLinksAnfang, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdRechtsEnde As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdLinksAnfang As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtPNR_Suche As ItemTextBox_MideVo
    Friend WithEvents GridPunkte As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents Column0 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column1 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column2 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Style1 As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents Style_Neupunkt As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents Column3 As Renvaren.Controls.SmartGrid.Column

End Class
