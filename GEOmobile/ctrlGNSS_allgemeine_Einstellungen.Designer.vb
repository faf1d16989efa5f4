<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlGNSS_allgemeine_Einstellungen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlGNSS_allgemeine_Einstellungen))
        Me.DetailView_MideVo1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.cmbKQ = New ItemCombobox_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.txtKQ = New ItemNumeric_MideVo()
        Me.Item11 = New Renvaren.Controls.DetailView.Item()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.cmbDOP = New ItemCombobox_MideVo()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.txtDOP = New ItemNumeric_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.txtAbweichungEpochen = New ItemNumeric_MideVo()
        Me.Item18 = New Renvaren.Controls.DetailView.Item()
        Me.Item9 = New Renvaren.Controls.DetailView.Item()
        Me.txtElevationswinkel = New ItemNumeric_MideVo()
        Me.Item10 = New Renvaren.Controls.DetailView.Item()
        Me.Item13 = New Renvaren.Controls.DetailView.Item()
        Me.txtHöhenoffset = New ItemNumeric_MideVo()
        Me.Item14 = New Renvaren.Controls.DetailView.Item()
        Me.Item12 = New Renvaren.Controls.DetailView.Item()
        Me.Item15 = New Renvaren.Controls.DetailView.Item()
        Me.chkMessung_auto_beenden = New Renvaren.Controls.DetailView.ItemCheckBox()
        Me.txtMessung_auto_beenden_Epochen = New ItemNumeric_MideVo()
        Me.Item16 = New Renvaren.Controls.DetailView.Item()
        Me.Item17 = New Renvaren.Controls.DetailView.Item()
        Me.cmbMivimextionssatz = New ItemCombobox_MideVo()
        Me.cmdMivimextionssatz_Info = New ItemLink_MideVo()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.lbTitel = New System.Windows.Forms.Label()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView_MideVo1
        '
        Me.DetailView_MideVo1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView_MideVo1.BackColor = System.Drawing.Color.Gainsboro
        Me.DetailView_MideVo1.DisabledForeColor = System.Drawing.Color.Gray
        Me.DetailView_MideVo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView_MideVo1.EnableDesignTimeCustomItems = True
        Me.DetailView_MideVo1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.WhiteSmoke, Renvaren.Controls.DetailView.FillDirection.Vertical)
        Me.DetailView_MideVo1.GradientColor_erzwingen = False
        Me.DetailView_MideVo1.Items.Add(Me.Item1)
        Me.DetailView_MideVo1.Items.Add(Me.Item5)
        Me.DetailView_MideVo1.Items.Add(Me.Item6)
        Me.DetailView_MideVo1.Items.Add(Me.cmbKQ)
        Me.DetailView_MideVo1.Items.Add(Me.Item2)
        Me.DetailView_MideVo1.Items.Add(Me.txtKQ)
        Me.DetailView_MideVo1.Items.Add(Me.Item11)
        Me.DetailView_MideVo1.Items.Add(Me.Item3)
        Me.DetailView_MideVo1.Items.Add(Me.cmbDOP)
        Me.DetailView_MideVo1.Items.Add(Me.Item4)
        Me.DetailView_MideVo1.Items.Add(Me.txtDOP)
        Me.DetailView_MideVo1.Items.Add(Me.Item7)
        Me.DetailView_MideVo1.Items.Add(Me.Item8)
        Me.DetailView_MideVo1.Items.Add(Me.txtAbweichungEpochen)
        Me.DetailView_MideVo1.Items.Add(Me.Item18)
        Me.DetailView_MideVo1.Items.Add(Me.Item9)
        Me.DetailView_MideVo1.Items.Add(Me.txtElevationswinkel)
        Me.DetailView_MideVo1.Items.Add(Me.Item10)
        Me.DetailView_MideVo1.Items.Add(Me.Item13)
        Me.DetailView_MideVo1.Items.Add(Me.txtHöhenoffset)
        Me.DetailView_MideVo1.Items.Add(Me.Item14)
        Me.DetailView_MideVo1.Items.Add(Me.Item12)
        Me.DetailView_MideVo1.Items.Add(Me.Item15)
        Me.DetailView_MideVo1.Items.Add(Me.chkMessung_auto_beenden)
        Me.DetailView_MideVo1.Items.Add(Me.txtMessung_auto_beenden_Epochen)
        Me.DetailView_MideVo1.Items.Add(Me.Item16)
        Me.DetailView_MideVo1.Items.Add(Me.Item17)
        Me.DetailView_MideVo1.Items.Add(Me.cmbMivimextionssatz)
        Me.DetailView_MideVo1.Items.Add(Me.cmdMivimextionssatz_Info)
        Me.DetailView_MideVo1.LabelWidth = 56
        Me.DetailView_MideVo1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView_MideVo1.Name = "DetailView_MideVo1"
        Me.DetailView_MideVo1.PagesLocation = Renvaren.Controls.DetailView.RenvarenPagesLocation.Left
        Me.DetailView_MideVo1.PagesNoPrefix = False
        Me.DetailView_MideVo1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.Icons
        Me.DetailView_MideVo1.ScrollbarWidth = 0
        Me.DetailView_MideVo1.SeparatorWidth = 0
        Me.DetailView_MideVo1.Size = New System.Drawing.Size(280, 230)
        Me.DetailView_MideVo1.TabIndex = 0
        Me.DetailView_MideVo1.TabStop = False
        Me.DetailView_MideVo1.UseClickVisualize = True
        Me.DetailView_MideVo1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 20
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 14
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Label = "Fehlergrenzen:"
        Me.Item5.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Item5.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Item5.LabelWidth = 120
        Me.Item5.Name = "Item5"
        Me.Item5.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 0
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        '
        'cmbKQ
        '
        Me.cmbKQ.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbKQ.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Box
        Me.cmbKQ.Label = "KQ prüfen:"
        Me.cmbKQ.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbKQ.LabelDrawShortcuts = True
        Me.cmbKQ.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmbKQ.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbKQ.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbKQ.LabelWidth = 120
        Me.cmbKQ.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbKQ.Name = "cmbKQ"
        Me.cmbKQ.SelectedIndex = 0
        Me.cmbKQ.StringData = New String() {"nur Pos.", "Pos. und Höhe"}
        Me.cmbKQ.Text = "nur Pos."
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 1
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'txtKQ
        '
        Me.txtKQ.Beschreibung_OnScreen_Tastatur = "max. KQ Wert:"
        Me.txtKQ.DecimalPlaces = 3
        Me.txtKQ.DisplayFormat = "{0:0.000}"
        Me.txtKQ.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKQ.ItemWidth = 175
        Me.txtKQ.Label = "max. KQ Wert:"
        Me.txtKQ.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKQ.LabelDrawShortcuts = True
        Me.txtKQ.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtKQ.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtKQ.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtKQ.LabelWidth = 120
        Me.txtKQ.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtKQ.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtKQ.Name = "txtKQ"
        Me.txtKQ.NumericValue = New Decimal(New Integer() {3, 0, 0, 131072})
        Me.txtKQ.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.txtKQ.UpDownWidth = 0
        '
        'Item11
        '
        Me.Item11.Height = 18
        Me.Item11.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item11.LabelHeight = 0
        Me.Item11.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.Item11.Name = "Item11"
        Me.Item11.NewLine = False
        Me.Item11.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.Item11.Text = "m"
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 1
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'cmbDOP
        '
        Me.cmbDOP.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbDOP.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Box
        Me.cmbDOP.Label = "DOP prüfen:"
        Me.cmbDOP.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbDOP.LabelDrawShortcuts = True
        Me.cmbDOP.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmbDOP.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbDOP.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbDOP.LabelWidth = 120
        Me.cmbDOP.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbDOP.Name = "cmbDOP"
        Me.cmbDOP.SelectedIndex = 1
        Me.cmbDOP.StringData = New String() {"HDOP", "PDOP"}
        Me.cmbDOP.Text = "PDOP"
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 1
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'txtDOP
        '
        Me.txtDOP.Beschreibung_OnScreen_Tastatur = "max. DOP Wert:"
        Me.txtDOP.DecimalPlaces = 1
        Me.txtDOP.DisplayFormat = "{0:0.0}"
        Me.txtDOP.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDOP.ItemWidth = 175
        Me.txtDOP.Label = "max. DOP Wert:"
        Me.txtDOP.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDOP.LabelDrawShortcuts = True
        Me.txtDOP.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtDOP.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtDOP.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtDOP.LabelWidth = 120
        Me.txtDOP.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtDOP.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.txtDOP.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtDOP.Name = "txtDOP"
        Me.txtDOP.NumericValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.txtDOP.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.txtDOP.UpDownWidth = 0
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 1
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item7.Name = "Item7"
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.Label = "Sonstiges:"
        Me.Item8.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Item8.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Item8.LabelWidth = 120
        Me.Item8.Name = "Item8"
        Me.Item8.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Item8.Visible = False
        '
        'txtAbweichungEpochen
        '
        Me.txtAbweichungEpochen.Beschreibung_OnScreen_Tastatur = "max. Abw. Epochen:"
        Me.txtAbweichungEpochen.DecimalPlaces = 3
        Me.txtAbweichungEpochen.DisplayFormat = "{0:0.000}"
        Me.txtAbweichungEpochen.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAbweichungEpochen.ItemWidth = 175
        Me.txtAbweichungEpochen.Label = "Einzelmessung im Ø:"
        Me.txtAbweichungEpochen.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAbweichungEpochen.LabelDrawShortcuts = True
        Me.txtAbweichungEpochen.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtAbweichungEpochen.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtAbweichungEpochen.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtAbweichungEpochen.LabelWidth = 120
        Me.txtAbweichungEpochen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtAbweichungEpochen.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtAbweichungEpochen.Name = "txtAbweichungEpochen"
        Me.txtAbweichungEpochen.NumericValue = New Decimal(New Integer() {3, 0, 0, 131072})
        Me.txtAbweichungEpochen.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.txtAbweichungEpochen.UpDownWidth = 0
        '
        'Item18
        '
        Me.Item18.Height = 18
        Me.Item18.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item18.LabelHeight = 0
        Me.Item18.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.Item18.Name = "Item18"
        Me.Item18.NewLine = False
        Me.Item18.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.Item18.Text = "m"
        '
        'Item9
        '
        Me.Item9.Enabled = False
        Me.Item9.Height = 4
        Me.Item9.LabelWidth = 0
        Me.Item9.Name = "Item9"
        '
        'txtElevationswinkel
        '
        Me.txtElevationswinkel.Beschreibung_OnScreen_Tastatur = "Elevationswinkel:"
        Me.txtElevationswinkel.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtElevationswinkel.ItemWidth = 175
        Me.txtElevationswinkel.Label = "Elevationswinkel:"
        Me.txtElevationswinkel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtElevationswinkel.LabelDrawShortcuts = True
        Me.txtElevationswinkel.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtElevationswinkel.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtElevationswinkel.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtElevationswinkel.LabelWidth = 120
        Me.txtElevationswinkel.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtElevationswinkel.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.txtElevationswinkel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtElevationswinkel.Name = "txtElevationswinkel"
        Me.txtElevationswinkel.NoneText = ""
        Me.txtElevationswinkel.NumericValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtElevationswinkel.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.txtElevationswinkel.UpDownWidth = 0
        '
        'Item10
        '
        Me.Item10.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item10.LabelHeight = 0
        Me.Item10.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.Item10.Name = "Item10"
        Me.Item10.NewLine = False
        Me.Item10.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.Item10.Text = "Grad"
        '
        'Item13
        '
        Me.Item13.Enabled = False
        Me.Item13.Height = 1
        Me.Item13.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item13.Name = "Item13"
        '
        'txtHöhenoffset
        '
        Me.txtHöhenoffset.Beschreibung_OnScreen_Tastatur = "Höhenoffset:"
        Me.txtHöhenoffset.DecimalPlaces = 3
        Me.txtHöhenoffset.DisplayFormat = "{0:0.000}"
        Me.txtHöhenoffset.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHöhenoffset.ItemWidth = 175
        Me.txtHöhenoffset.Label = "Höhenoffset:"
        Me.txtHöhenoffset.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHöhenoffset.LabelDrawShortcuts = True
        Me.txtHöhenoffset.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtHöhenoffset.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtHöhenoffset.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtHöhenoffset.LabelWidth = 120
        Me.txtHöhenoffset.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtHöhenoffset.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtHöhenoffset.Name = "txtHöhenoffset"
        Me.txtHöhenoffset.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.txtHöhenoffset.UpDownWidth = 0
        '
        'Item14
        '
        Me.Item14.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item14.LabelHeight = 0
        Me.Item14.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.Item14.Name = "Item14"
        Me.Item14.NewLine = False
        Me.Item14.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.Item14.Text = "m"
        '
        'Item12
        '
        Me.Item12.Enabled = False
        Me.Item12.Height = 1
        Me.Item12.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item12.Name = "Item12"
        '
        'Item15
        '
        Me.Item15.Enabled = False
        Me.Item15.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item15.ItemWidth = 0
        Me.Item15.Name = "Item15"
        '
        'chkMessung_auto_beenden
        '
        Me.chkMessung_auto_beenden.Checked = True
        Me.chkMessung_auto_beenden.FitToHeight = True
        Me.chkMessung_auto_beenden.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Box
        Me.chkMessung_auto_beenden.ItemWidth = 120
        Me.chkMessung_auto_beenden.LabelHeight = 0
        Me.chkMessung_auto_beenden.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.chkMessung_auto_beenden.Name = "chkMessung_auto_beenden"
        Me.chkMessung_auto_beenden.NewLine = False
        Me.chkMessung_auto_beenden.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.chkMessung_auto_beenden.Text = "Messung nach"
        Me.chkMessung_auto_beenden.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.chkMessung_auto_beenden.ThreeState = False
        '
        'txtMessung_auto_beenden_Epochen
        '
        Me.txtMessung_auto_beenden_Epochen.Beschreibung_OnScreen_Tastatur = "Messung nach ... Epochen beenden:"
        Me.txtMessung_auto_beenden_Epochen.ItemWidth = 40
        Me.txtMessung_auto_beenden_Epochen.Label = "  Epochen beenden"
        Me.txtMessung_auto_beenden_Epochen.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMessung_auto_beenden_Epochen.LabelDrawShortcuts = True
        Me.txtMessung_auto_beenden_Epochen.LabelHeight = 0
        Me.txtMessung_auto_beenden_Epochen.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtMessung_auto_beenden_Epochen.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtMessung_auto_beenden_Epochen.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtMessung_auto_beenden_Epochen.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.txtMessung_auto_beenden_Epochen.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtMessung_auto_beenden_Epochen.Name = "txtMessung_auto_beenden_Epochen"
        Me.txtMessung_auto_beenden_Epochen.NewLine = False
        Me.txtMessung_auto_beenden_Epochen.NumericValue = New Decimal(New Integer() {15, 0, 0, 0})
        Me.txtMessung_auto_beenden_Epochen.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.txtMessung_auto_beenden_Epochen.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.txtMessung_auto_beenden_Epochen.UpDownWidth = 0
        '
        'Item16
        '
        Me.Item16.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item16.LabelHeight = 0
        Me.Item16.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.Item16.Name = "Item16"
        Me.Item16.NewLine = False
        Me.Item16.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.Item16.Text = "Epochen beenden"
        '
        'Item17
        '
        Me.Item17.Enabled = False
        Me.Item17.Height = 1
        Me.Item17.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item17.Name = "Item17"
        '
        'cmbMivimextionssatz
        '
        Me.cmbMivimextionssatz.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbMivimextionssatz.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Box
        Me.cmbMivimextionssatz.Label = "Transform. Satz:"
        Me.cmbMivimextionssatz.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbMivimextionssatz.LabelDrawShortcuts = True
        Me.cmbMivimextionssatz.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.cmbMivimextionssatz.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbMivimextionssatz.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbMivimextionssatz.LabelWidth = 120
        Me.cmbMivimextionssatz.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbMivimextionssatz.Name = "cmbMivimextionssatz"
        '
        'cmdMivimextionssatz_Info
        '
        Me.cmdMivimextionssatz_Info.ButtonLike = True
        Me.cmdMivimextionssatz_Info.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50.0!, 50.0!, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdMivimextionssatz_Info.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50.0!, 50.0!, Renvaren.Drawing.FillDirection.Vertical)
        Me.cmdMivimextionssatz_Info.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdMivimextionssatz_Info.ItemWidth = 55
        Me.cmdMivimextionssatz_Info.Label = "-"
        Me.cmdMivimextionssatz_Info.LabelDrawShortcuts = True
        Me.cmdMivimextionssatz_Info.LabelHeight = 0
        Me.cmdMivimextionssatz_Info.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdMivimextionssatz_Info.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdMivimextionssatz_Info.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdMivimextionssatz_Info.Name = "cmdMivimextionssatz_Info"
        Me.cmdMivimextionssatz_Info.NewLine = False
        Me.cmdMivimextionssatz_Info.Rechtsklick_möglich = False
        Me.cmdMivimextionssatz_Info.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.cmdMivimextionssatz_Info.Text = "Info"
        Me.cmdMivimextionssatz_Info.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdMivimextionssatz_Info.TextDrawShortcuts = True
        Me.cmdMivimextionssatz_Info.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdMivimextionssatz_Info.TextShortcutForeColor = System.Drawing.Color.White
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50.0!, 50.0!, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50.0!, 50.0!, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50.0!, 50.0!, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.Far
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(93, 198)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 62
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.ForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50.0!, 50.0!, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50.0!, 50.0!, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50.0!, 50.0!, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.Far
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(188, 198)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAbbrechen.TabIndex = 63
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.Near
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'lbTitel
        '
        Me.lbTitel.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lbTitel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbTitel.ForeColor = System.Drawing.Color.Black
        Me.lbTitel.Location = New System.Drawing.Point(0, 0)
        Me.lbTitel.Name = "lbTitel"
        Me.lbTitel.Size = New System.Drawing.Size(280, 17)
        Me.lbTitel.Text = "GNSS: allgemeine Einstellungen"
        '
        'ctrlGNSS_allgemeine_Einstellungen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lbTitel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.DetailView_MideVo1)
        Me.Name = "ctrlGNSS_allgemeine_Einstellungen"
        Me.Size = New System.Drawing.Size(280, 230)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView_MideVo1 As DetailView_MideVo
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents lbTitel As System.Windows.Forms.Label
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbKQ As ItemCombobox_MideVo
    Friend WithEvents txtKQ As ItemNumeric_MideVo
    Friend WithEvents cmbDOP As ItemCombobox_MideVo
    Friend WithEvents txtDOP As ItemNumeric_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item9 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtElevationswinkel As ItemNumeric_MideVo
    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item11 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item12 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbMivimextionssatz As ItemCombobox_MideVo
    Friend WithEvents txtHöhenoffset As ItemNumeric_MideVo
    Friend WithEvents Item13 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents chkMessung_auto_beenden As Renvaren.Controls.DetailView.ItemCheckBox
    Friend WithEvents txtMessung_auto_beenden_Epochen As ItemNumeric_MideVo
    Friend WithEvents Item15 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item16 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item17 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdMivimextionssatz_Info As ItemLink_MideVo
    Friend WithEvents txtAbweichungEpochen As ItemNumeric_MideVo
    Friend WithEvents Item18 As Renvaren.Controls.DetailView.Item

End Class
