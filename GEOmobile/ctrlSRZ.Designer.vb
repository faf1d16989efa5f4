<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ctrlSRZ
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Dispose-Vorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlSRZ))
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.itmStrecke = New ItemNumeric_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.itmRichtung = New ItemNumeric_MideVo()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.itmZenit = New ItemNumeric_MideVo()
        Me.lbTitel = New System.Windows.Forms.Label()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.txtStrecke = New MideVo_Controls.Textbox_MideVo()
        Me.txtRichtung = New MideVo_Controls.Textbox_MideVo()
        Me.txtZenit = New MideVo_Controls.Textbox_MideVo()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.Vertical)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.itmStrecke)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.itmRichtung)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.itmZenit)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(220, 150)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 24
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'itmStrecke
        '
        Me.itmStrecke.Beschreibung_OnScreen_Tastatur = ""
        Me.itmStrecke.DecimalPlaces = 3
        Me.itmStrecke.DisplayFormat = "{0:0.000}"
        Me.itmStrecke.Disto_unterstützt = False
        Me.itmStrecke.Enabled = False
        Me.itmStrecke.Height = 23
        Me.itmStrecke.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.itmStrecke.ItemWidth = 90
        Me.itmStrecke.Label = "Strecke:"
        Me.itmStrecke.LabelDrawShortcuts = True
        Me.itmStrecke.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.itmStrecke.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.itmStrecke.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.itmStrecke.LabelWidth = 90
        Me.itmStrecke.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmStrecke.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.itmStrecke.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.itmStrecke.Name = "itmStrecke"
        Me.itmStrecke.NoneText = ""
        Me.itmStrecke.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.itmStrecke.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.itmStrecke.UpDownWidth = 0
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 7
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'itmRichtung
        '
        Me.itmRichtung.Beschreibung_OnScreen_Tastatur = ""
        Me.itmRichtung.DecimalPlaces = 4
        Me.itmRichtung.DisplayFormat = "{0:0.0000}"
        Me.itmRichtung.Disto_unterstützt = False
        Me.itmRichtung.Enabled = False
        Me.itmRichtung.Height = 23
        Me.itmRichtung.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.itmRichtung.ItemWidth = 90
        Me.itmRichtung.Label = "Richtung:"
        Me.itmRichtung.LabelDrawShortcuts = True
        Me.itmRichtung.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.itmRichtung.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.itmRichtung.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.itmRichtung.LabelWidth = 90
        Me.itmRichtung.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmRichtung.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.itmRichtung.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.itmRichtung.Name = "itmRichtung"
        Me.itmRichtung.NoneText = ""
        Me.itmRichtung.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.itmRichtung.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.itmRichtung.UpDownWidth = 0
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 7
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'itmZenit
        '
        Me.itmZenit.Beschreibung_OnScreen_Tastatur = ""
        Me.itmZenit.DecimalPlaces = 4
        Me.itmZenit.DisplayFormat = "{0:0.0000}"
        Me.itmZenit.Disto_unterstützt = False
        Me.itmZenit.Enabled = False
        Me.itmZenit.Height = 23
        Me.itmZenit.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.itmZenit.ItemWidth = 90
        Me.itmZenit.Label = "Zenit:"
        Me.itmZenit.LabelDrawShortcuts = True
        Me.itmZenit.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.itmZenit.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.itmZenit.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.itmZenit.LabelWidth = 90
        Me.itmZenit.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.itmZenit.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.itmZenit.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.itmZenit.Name = "itmZenit"
        Me.itmZenit.NoneText = ""
        Me.itmZenit.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.itmZenit.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.itmZenit.UpDownWidth = 0
        '
        'lbTitel
        '
        Me.lbTitel.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lbTitel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbTitel.ForeColor = System.Drawing.Color.Black
        Me.lbTitel.Location = New System.Drawing.Point(0, 0)
        Me.lbTitel.Name = "lbTitel"
        Me.lbTitel.Size = New System.Drawing.Size(220, 17)
        Me.lbTitel.Text = "Meßwerte eingeben"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat_Border
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.TopLeft
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(18, 118)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 62
        Me.cmdOK.TabStop = False
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat_Border
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.ForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.TopLeft
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(113, 118)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAbbrechen.TabIndex = 63
        Me.cmdAbbrechen.TabStop = False
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'txtStrecke
        '
        Me.txtStrecke.BackColor = System.Drawing.Color.White
        Me.txtStrecke.Beschreibung_OnScreen_Tastatur = "Strecke:"
        Me.txtStrecke.DecimalPlaces = 3
        Me.txtStrecke.Disto_unterstützt = True
        Me.txtStrecke.ist_numerisch = True
        Me.txtStrecke.Location = New System.Drawing.Point(102, 26)
        Me.txtStrecke.Name = "txtStrecke"
        Me.txtStrecke.Size = New System.Drawing.Size(100, 23)
        Me.txtStrecke.TabIndex = 65
        Me.txtStrecke.TabStop = False
        '
        'txtRichtung
        '
        Me.txtRichtung.BackColor = System.Drawing.Color.White
        Me.txtRichtung.Beschreibung_OnScreen_Tastatur = "Richtung:"
        Me.txtRichtung.DecimalPlaces = 4
        Me.txtRichtung.Disto_unterstützt = False
        Me.txtRichtung.ist_numerisch = True
        Me.txtRichtung.Location = New System.Drawing.Point(102, 55)
        Me.txtRichtung.Name = "txtRichtung"
        Me.txtRichtung.Size = New System.Drawing.Size(100, 23)
        Me.txtRichtung.TabIndex = 66
        Me.txtRichtung.TabStop = False
        '
        'txtZenit
        '
        Me.txtZenit.BackColor = System.Drawing.Color.White
        Me.txtZenit.Beschreibung_OnScreen_Tastatur = "Zenit:"
        Me.txtZenit.DecimalPlaces = 4
        Me.txtZenit.Disto_unterstützt = False
        Me.txtZenit.ist_numerisch = True
        Me.txtZenit.Location = New System.Drawing.Point(102, 84)
        Me.txtZenit.Name = "txtZenit"
        Me.txtZenit.Size = New System.Drawing.Size(100, 23)
        Me.txtZenit.TabIndex = 67
        Me.txtZenit.TabStop = False
        '
        'ctrlSRZ
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.txtZenit)
        Me.Controls.Add(Me.txtRichtung)
        Me.Controls.Add(Me.txtStrecke)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.lbTitel)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlSRZ"
        Me.Size = New System.Drawing.Size(220, 150)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents lbTitel As System.Windows.Forms.Label
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmStrecke As ItemNumeric_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmRichtung As ItemNumeric_MideVo
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmZenit As ItemNumeric_MideVo
    Friend WithEvents txtStrecke As MideVo_Controls.Textbox_MideVo
    Friend WithEvents txtRichtung As MideVo_Controls.Textbox_MideVo
    Friend WithEvents txtZenit As MideVo_Controls.Textbox_MideVo

End Class
