<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGPS_Messung_Punktverschub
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGPS_Messung_Punktverschub))
        Me.DetailView_MideVo1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderErgebnis = New Renvaren.Controls.DetailView.Item()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderdY = New Renvaren.Controls.DetailView.Item()
        Me.HeaderdX = New Renvaren.Controls.DetailView.Item()
        Me.HeaderRichtung = New Renvaren.Controls.DetailView.Item()
        Me.picRichtung = New ItemPicture_MideVo()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAlleAbwählen = New MideVo_Controls.ImageButton_MideVo()
        Me.Grid_Punkte = New Renvaren.Controls.SmartGrid.SmartGrid()
        Me.Aktiv = New Renvaren.Controls.SmartGrid.Column()
        Me.PNR = New Renvaren.Controls.SmartGrid.Column()
        Me.dY = New Renvaren.Controls.SmartGrid.Column()
        Me.dX = New Renvaren.Controls.SmartGrid.Column()
        Me.Richtung = New Renvaren.Controls.SmartGrid.Column()
        Me.StyleTitel = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleText = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleText_Zentriert = New Renvaren.Controls.SmartGrid.Style()
        Me.StyleHinweis = New Renvaren.Controls.SmartGrid.Style()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAlleAbwählen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView_MideVo1
        '
        Me.DetailView_MideVo1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView_MideVo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView_MideVo1.EnableDesignTimeCustomItems = True
        Me.DetailView_MideVo1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.Global)
        Me.DetailView_MideVo1.GradientColor_erzwingen = False
        Me.DetailView_MideVo1.Items.Add(Me.HeaderTitel)
        Me.DetailView_MideVo1.Items.Add(Me.Item1)
        Me.DetailView_MideVo1.Items.Add(Me.HeaderErgebnis)
        Me.DetailView_MideVo1.Items.Add(Me.Item2)
        Me.DetailView_MideVo1.Items.Add(Me.HeaderdY)
        Me.DetailView_MideVo1.Items.Add(Me.HeaderdX)
        Me.DetailView_MideVo1.Items.Add(Me.HeaderRichtung)
        Me.DetailView_MideVo1.Items.Add(Me.picRichtung)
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
        Me.HeaderTitel.Label = "GPS Absteckung: Punktverschub"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 132
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'HeaderErgebnis
        '
        Me.HeaderErgebnis.Enabled = False
        Me.HeaderErgebnis.Height = 0
        Me.HeaderErgebnis.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderErgebnis.Label = "Resultierender Verschub"
        Me.HeaderErgebnis.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderErgebnis.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.HeaderErgebnis.Name = "HeaderErgebnis"
        Me.HeaderErgebnis.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 4
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'HeaderdY
        '
        Me.HeaderdY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderdY.ItemWidth = 100
        Me.HeaderdY.Label = "ΔY:"
        Me.HeaderdY.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderdY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderdY.Name = "HeaderdY"
        Me.HeaderdY.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.HeaderdY.Text = "0,051"
        Me.HeaderdY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderdY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderdX
        '
        Me.HeaderdX.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderdX.ItemWidth = 100
        Me.HeaderdX.Label = "ΔX:"
        Me.HeaderdX.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderdX.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderdX.Name = "HeaderdX"
        Me.HeaderdX.NewLine = False
        Me.HeaderdX.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.HeaderdX.Text = "-0,157"
        Me.HeaderdX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderdX.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'HeaderRichtung
        '
        Me.HeaderRichtung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderRichtung.Label = "Richtung:"
        Me.HeaderRichtung.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderRichtung.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderRichtung.Name = "HeaderRichtung"
        Me.HeaderRichtung.NewLine = False
        Me.HeaderRichtung.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.HeaderRichtung.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderRichtung.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'picRichtung
        '
        Me.picRichtung.AutoTransparent = False
        Me.picRichtung.Enabled = False
        Me.picRichtung.freie_Positionierung = True
        Me.picRichtung.Image = CType(resources.GetObject("picRichtung.Image"), System.Drawing.Bitmap)
        Me.picRichtung.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.picRichtung.Name = "picRichtung"
        Me.picRichtung.Stretch_Image = True
        Me.picRichtung.XY_Position_auf_Detailview = New System.Drawing.Rectangle(252, 186, 16, 16)
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundedCorners
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Down)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Global)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Down)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(223, 208)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(94, 29)
        Me.cmdAbbrechen.TabIndex = 3
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.ContentAlignment
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundedCorners
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Down)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Global)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Down)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(123, 208)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(94, 29)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAlleAbwählen
        '
        Me.cmdAlleAbwählen.BackColor = System.Drawing.Color.Silver
        Me.cmdAlleAbwählen.BorderColor = System.Drawing.Color.Black
        Me.cmdAlleAbwählen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundedCorners
        Me.cmdAlleAbwählen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAlleAbwählen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAlleAbwählen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Down)
        Me.cmdAlleAbwählen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Global)
        Me.cmdAlleAbwählen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Down)
        Me.cmdAlleAbwählen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAlleAbwählen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdAlleAbwählen.Location = New System.Drawing.Point(3, 208)
        Me.cmdAlleAbwählen.Name = "cmdAlleAbwählen"
        Me.cmdAlleAbwählen.Rechtsklick_möglich = False
        Me.cmdAlleAbwählen.Size = New System.Drawing.Size(101, 29)
        Me.cmdAlleAbwählen.TabIndex = 1
        Me.cmdAlleAbwählen.Text = "alle abwählen"
        Me.cmdAlleAbwählen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Grid_Punkte
        '
        Me.Grid_Punkte.ActiveColumnIndex = -1
        Me.Grid_Punkte.ActiveRowIndex = -1
        Me.Grid_Punkte.Columns.Add(Me.Aktiv)
        Me.Grid_Punkte.Columns.Add(Me.PNR)
        Me.Grid_Punkte.Columns.Add(Me.dY)
        Me.Grid_Punkte.Columns.Add(Me.dX)
        Me.Grid_Punkte.Columns.Add(Me.Richtung)
        Me.Grid_Punkte.FullRowSelect = True
        Me.Grid_Punkte.HeaderVistaStyle = True
        Me.Grid_Punkte.Location = New System.Drawing.Point(0, 23)
        Me.Grid_Punkte.Name = "Grid_Punkte"
        Me.Grid_Punkte.RowHeight = 20
        Me.Grid_Punkte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(20, New String() {"1", "1234567890123456", "-0,010", "-0,025"}))
        Me.Grid_Punkte.SelectionVistaStyle = True
        Me.Grid_Punkte.Size = New System.Drawing.Size(320, 122)
        Me.Grid_Punkte.Styles.Add(Me.StyleTitel)
        Me.Grid_Punkte.Styles.Add(Me.StyleText)
        Me.Grid_Punkte.Styles.Add(Me.StyleText_Zentriert)
        Me.Grid_Punkte.Styles.Add(Me.StyleHinweis)
        Me.Grid_Punkte.TabIndex = 0
        '
        'Aktiv
        '
        Me.Aktiv.Alignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        Me.Aktiv.AlternatingStyle = "StyleHinweis"
        Me.Aktiv.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.Aktiv.CellEdit = Renvaren.Controls.SmartGrid.CellEditType.Image
        Me.Aktiv.EditMode = Renvaren.Controls.SmartGrid.EditMode.FirstClick
        Me.Aktiv.HeaderStyle = "StyleTitel"
        Me.Aktiv.MinimumWidth = 25
        Me.Aktiv.Name = "Aktiv"
        Me.Aktiv.SelectionStyle = "StyleHinweis"
        Me.Aktiv.Style = "StyleHinweis"
        Me.Aktiv.Width = 25
        '
        'PNR
        '
        Me.PNR.AlternatingStyle = "StyleText"
        Me.PNR.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
        Me.PNR.FillWeight = 50.0!
        Me.PNR.HeaderStyle = "StyleTitel"
        Me.PNR.HeaderText = "PNR"
        Me.PNR.MinimumWidth = 100
        Me.PNR.Name = "PNR"
        Me.PNR.SelectionStyle = "StyleText"
        Me.PNR.Style = "StyleText"
        Me.PNR.Width = 138
        '
        'dY
        '
        Me.dY.AlternatingStyle = "StyleText_Zentriert"
        Me.dY.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.dY.FillWeight = 50.0!
        Me.dY.HeaderStyle = "StyleTitel"
        Me.dY.HeaderText = "ΔY"
        Me.dY.MinimumWidth = 45
        Me.dY.Name = "dY"
        Me.dY.SelectionStyle = "StyleText_Zentriert"
        Me.dY.Style = "StyleText_Zentriert"
        Me.dY.Width = 47
        '
        'dX
        '
        Me.dX.AlternatingStyle = "StyleText_Zentriert"
        Me.dX.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.dX.FillWeight = 50.0!
        Me.dX.HeaderStyle = "StyleTitel"
        Me.dX.HeaderText = "ΔX"
        Me.dX.MinimumWidth = 45
        Me.dX.Name = "dX"
        Me.dX.SelectionStyle = "StyleText_Zentriert"
        Me.dX.Style = "StyleText_Zentriert"
        Me.dX.Width = 47
        '
        'Richtung
        '
        Me.Richtung.AlternatingStyle = "StyleHinweis"
        Me.Richtung.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.Richtung.CustomizeCells = True
        Me.Richtung.FillWeight = 50.0!
        Me.Richtung.HeaderStyle = "StyleTitel"
        Me.Richtung.HeaderText = "Richtung"
        Me.Richtung.MinimumWidth = 55
        Me.Richtung.Name = "Richtung"
        Me.Richtung.SelectionStyle = "StyleHinweis"
        Me.Richtung.Style = "StyleHinweis"
        Me.Richtung.Width = 61
        '
        'StyleTitel
        '
        Me.StyleTitel.AutoTransparent = True
        Me.StyleTitel.DisabledColor = System.Drawing.Color.Silver
        Me.StyleTitel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StyleTitel.Name = "StyleTitel"
        Me.StyleTitel.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'StyleText
        '
        Me.StyleText.AutoTransparent = True
        Me.StyleText.DisabledColor = System.Drawing.Color.Silver
        Me.StyleText.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.StyleText.Name = "StyleText"
        Me.StyleText.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleRight
        '
        'StyleText_Zentriert
        '
        Me.StyleText_Zentriert.AutoTransparent = True
        Me.StyleText_Zentriert.DisabledColor = System.Drawing.Color.Silver
        Me.StyleText_Zentriert.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.StyleText_Zentriert.ImagePosition = Renvaren.Controls.SmartGrid.ImagePosition.ImageOnly
        Me.StyleText_Zentriert.Name = "StyleText_Zentriert"
        Me.StyleText_Zentriert.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'StyleHinweis
        '
        Me.StyleHinweis.DisabledColor = System.Drawing.Color.Silver
        Me.StyleHinweis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.StyleHinweis.ForeColor = System.Drawing.Color.Red
        Me.StyleHinweis.ImageAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        Me.StyleHinweis.ImagePosition = Renvaren.Controls.SmartGrid.ImagePosition.ImageOnly
        Me.StyleHinweis.Name = "StyleHinweis"
        Me.StyleHinweis.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'frmGPS_Messung_Punktverschub
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.Grid_Punkte)
        Me.Controls.Add(Me.cmdAlleAbwählen)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.DetailView_MideVo1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGPS_Messung_Punktverschub"
        Me.Text = "frmGPS_Messung_Punktverschub"
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAlleAbwählen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView_MideVo1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAlleAbwählen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Grid_Punkte As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents Aktiv As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents dY As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents dX As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Richtung As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents StyleTitel As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents StyleText As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents StyleHinweis As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents PNR As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderErgebnis As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderdY As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderdX As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderRichtung As Renvaren.Controls.DetailView.Item
    Friend WithEvents StyleText_Zentriert As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents picRichtung As ItemPicture_MideVo
End Class
