<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlGNSS_RTK_Profil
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlGNSS_RTK_Profil))
        Me.lbTitel = New System.Windows.Forms.Label()
        Me.DetailView_MideVo1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.txtProfilname = New ItemTextBox_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.cmbProfilart = New ItemCombobox_MideVo()
        Me.txtBenutzername = New ItemTextBox_MideVo()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.txtKennwort = New ItemTextBox_MideVo()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.txtMountPoint = New ItemTextBox_MideVo()
        Me.cmdMountPoint_Abfrage = New ItemLink_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.txtIP = New ItemTextBox_MideVo()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.txtPort = New ItemTextBox_MideVo()
        Me.Item9 = New Renvaren.Controls.DetailView.Item()
        Me.cmbKorrektursignal = New ItemCombobox_MideVo()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.txtServerURL = New ItemTextBox_MideVo()
        Me.Item10 = New Renvaren.Controls.DetailView.Item()
        Me.cmdIPAnhandURLErmitteln = New ItemLink_MideVo()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbTitel
        '
        Me.lbTitel.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lbTitel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbTitel.ForeColor = System.Drawing.Color.Black
        Me.lbTitel.Location = New System.Drawing.Point(0, 0)
        Me.lbTitel.Name = "lbTitel"
        Me.lbTitel.Size = New System.Drawing.Size(320, 17)
        Me.lbTitel.TabIndex = 68
        Me.lbTitel.Text = "RTK-Profil konfigurieren"
        '
        'DetailView_MideVo1
        '
        Me.DetailView_MideVo1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView_MideVo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView_MideVo1.EnableDesignTimeCustomItems = True
        Me.DetailView_MideVo1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.WhiteSmoke, Renvaren.Controls.DetailView.FillDirection.Horizontal)
        Me.DetailView_MideVo1.GradientColor_erzwingen = False
        Me.DetailView_MideVo1.Items.Add(Me.Item1)
        Me.DetailView_MideVo1.Items.Add(Me.txtProfilname)
        Me.DetailView_MideVo1.Items.Add(Me.Item2)
        Me.DetailView_MideVo1.Items.Add(Me.Item3)
        Me.DetailView_MideVo1.Items.Add(Me.Item4)
        Me.DetailView_MideVo1.Items.Add(Me.cmbProfilart)
        Me.DetailView_MideVo1.Items.Add(Me.txtBenutzername)
        Me.DetailView_MideVo1.Items.Add(Me.Item5)
        Me.DetailView_MideVo1.Items.Add(Me.txtKennwort)
        Me.DetailView_MideVo1.Items.Add(Me.Item6)
        Me.DetailView_MideVo1.Items.Add(Me.txtMountPoint)
        Me.DetailView_MideVo1.Items.Add(Me.cmdMountPoint_Abfrage)
        Me.DetailView_MideVo1.Items.Add(Me.Item7)
        Me.DetailView_MideVo1.Items.Add(Me.txtServerURL)
        Me.DetailView_MideVo1.Items.Add(Me.Item10)
        Me.DetailView_MideVo1.Items.Add(Me.txtIP)
        Me.DetailView_MideVo1.Items.Add(Me.cmdIPAnhandURLErmitteln)
        Me.DetailView_MideVo1.Items.Add(Me.Item8)
        Me.DetailView_MideVo1.Items.Add(Me.txtPort)
        Me.DetailView_MideVo1.Items.Add(Me.Item9)
        Me.DetailView_MideVo1.Items.Add(Me.cmbKorrektursignal)
        Me.DetailView_MideVo1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView_MideVo1.Name = "DetailView_MideVo1"
        Me.DetailView_MideVo1.ScrollbarWidth = 0
        Me.DetailView_MideVo1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView_MideVo1.TabIndex = 0
        Me.DetailView_MideVo1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 24
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'txtProfilname
        '
        Me.txtProfilname.Beschreibung_OnScreen_Tastatur = "Profilname:"
        Me.txtProfilname.Disto_unterstützt = False
        Me.txtProfilname.Height = 18
        Me.txtProfilname.ist_PNR_Feld = False
        Me.txtProfilname.Label = "Profilname:"
        Me.txtProfilname.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProfilname.LabelDrawShortcuts = True
        Me.txtProfilname.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProfilname.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtProfilname.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtProfilname.LabelWidth = 115
        Me.txtProfilname.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtProfilname.Name = "txtProfilname"
        Me.txtProfilname.PNR_AltNeu_Einfärbung = False
        Me.txtProfilname.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 4
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 1
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.LabelHeight = 0
        Me.Item3.Name = "Item3"
        Me.Item3.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.LabelTop
        Me.Item3.TextBackColor = System.Drawing.Color.Black
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 4
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'cmbProfilart
        '
        Me.cmbProfilart.DataSourceName = Nothing
        Me.cmbProfilart.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbProfilart.Height = 18
        Me.cmbProfilart.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.cmbProfilart.ItemWidth = 123
        Me.cmbProfilart.LabelDrawShortcuts = True
        Me.cmbProfilart.LabelHeight = 0
        Me.cmbProfilart.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbProfilart.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbProfilart.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmbProfilart.Name = "cmbProfilart"
        Me.cmbProfilart.SelectedIndex = 0
        Me.cmbProfilart.StringData = New String() {"Benutzername:", "Telefonnr.:"}
        Me.cmbProfilart.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.LabelTop
        Me.cmbProfilart.Text = "Benutzername:"
        Me.cmbProfilart.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'txtBenutzername
        '
        Me.txtBenutzername.Beschreibung_OnScreen_Tastatur = "Benutzername:"
        Me.txtBenutzername.Disto_unterstützt = False
        Me.txtBenutzername.Height = 18
        Me.txtBenutzername.ist_PNR_Feld = False
        Me.txtBenutzername.Label = "Benutzername:"
        Me.txtBenutzername.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBenutzername.LabelDrawShortcuts = True
        Me.txtBenutzername.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBenutzername.LabelHeight = 0
        Me.txtBenutzername.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtBenutzername.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtBenutzername.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtBenutzername.Name = "txtBenutzername"
        Me.txtBenutzername.NewLine = False
        Me.txtBenutzername.PNR_AltNeu_Einfärbung = False
        Me.txtBenutzername.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.LabelTop
        Me.txtBenutzername.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 4
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'txtKennwort
        '
        Me.txtKennwort.Beschreibung_OnScreen_Tastatur = "Kennwort:"
        Me.txtKennwort.Disto_unterstützt = False
        Me.txtKennwort.Height = 18
        Me.txtKennwort.ist_PNR_Feld = False
        Me.txtKennwort.Label = "Kennwort:"
        Me.txtKennwort.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKennwort.LabelDrawShortcuts = True
        Me.txtKennwort.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKennwort.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtKennwort.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtKennwort.LabelWidth = 115
        Me.txtKennwort.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtKennwort.Name = "txtKennwort"
        Me.txtKennwort.PNR_AltNeu_Einfärbung = False
        Me.txtKennwort.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 4
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        '
        'txtMountPoint
        '
        Me.txtMountPoint.Beschreibung_OnScreen_Tastatur = "Mountpoint:"
        Me.txtMountPoint.Disto_unterstützt = False
        Me.txtMountPoint.Height = 18
        Me.txtMountPoint.ist_PNR_Feld = False
        Me.txtMountPoint.ItemWidth = 235
        Me.txtMountPoint.Label = "MountPoint:"
        Me.txtMountPoint.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMountPoint.LabelDrawShortcuts = True
        Me.txtMountPoint.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMountPoint.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtMountPoint.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtMountPoint.LabelWidth = 115
        Me.txtMountPoint.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtMountPoint.Name = "txtMountPoint"
        Me.txtMountPoint.PNR_AltNeu_Einfärbung = False
        Me.txtMountPoint.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'cmdMountPoint_Abfrage
        '
        Me.cmdMountPoint_Abfrage.ButtonLike = True
        Me.cmdMountPoint_Abfrage.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdMountPoint_Abfrage.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdMountPoint_Abfrage.Height = 18
        Me.cmdMountPoint_Abfrage.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdMountPoint_Abfrage.Label = "-"
        Me.cmdMountPoint_Abfrage.LabelDrawShortcuts = True
        Me.cmdMountPoint_Abfrage.LabelHeight = 0
        Me.cmdMountPoint_Abfrage.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdMountPoint_Abfrage.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdMountPoint_Abfrage.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdMountPoint_Abfrage.Name = "cmdMountPoint_Abfrage"
        Me.cmdMountPoint_Abfrage.NewLine = False
        Me.cmdMountPoint_Abfrage.Rechtsklick_möglich = False
        Me.cmdMountPoint_Abfrage.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.LabelTop
        Me.cmdMountPoint_Abfrage.Text = ". . ."
        Me.cmdMountPoint_Abfrage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdMountPoint_Abfrage.TextDrawShortcuts = False
        Me.cmdMountPoint_Abfrage.TextFont = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMountPoint_Abfrage.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdMountPoint_Abfrage.TextShortcutForeColor = System.Drawing.Color.White
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 4
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item7.Name = "Item7"
        '
        'txtIP
        '
        Me.txtIP.Beschreibung_OnScreen_Tastatur = "IP - Adresse:"
        Me.txtIP.Disto_unterstützt = False
        Me.txtIP.Height = 18
        Me.txtIP.ist_PNR_Feld = False
        Me.txtIP.ItemWidth = 235
        Me.txtIP.Label = "IP - Adresse:"
        Me.txtIP.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtIP.LabelDrawShortcuts = True
        Me.txtIP.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIP.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtIP.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtIP.LabelWidth = 115
        Me.txtIP.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtIP.Name = "txtIP"
        Me.txtIP.PNR_AltNeu_Einfärbung = False
        Me.txtIP.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 4
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.Name = "Item8"
        '
        'txtPort
        '
        Me.txtPort.Beschreibung_OnScreen_Tastatur = "Port:"
        Me.txtPort.Disto_unterstützt = False
        Me.txtPort.Height = 18
        Me.txtPort.ist_PNR_Feld = False
        Me.txtPort.ItemWidth = 235
        Me.txtPort.Label = "Port:"
        Me.txtPort.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPort.LabelDrawShortcuts = True
        Me.txtPort.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPort.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPort.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPort.LabelWidth = 115
        Me.txtPort.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtPort.MaxLength = 5
        Me.txtPort.Name = "txtPort"
        Me.txtPort.PNR_AltNeu_Einfärbung = False
        Me.txtPort.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'Item9
        '
        Me.Item9.Enabled = False
        Me.Item9.Height = 4
        Me.Item9.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item9.Name = "Item9"
        '
        'cmbKorrektursignal
        '
        Me.cmbKorrektursignal.DataSourceName = Nothing
        Me.cmbKorrektursignal.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbKorrektursignal.Height = 18
        Me.cmbKorrektursignal.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Bottom
        Me.cmbKorrektursignal.Label = "Korrektursignal:"
        Me.cmbKorrektursignal.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.cmbKorrektursignal.LabelDrawShortcuts = True
        Me.cmbKorrektursignal.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbKorrektursignal.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbKorrektursignal.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbKorrektursignal.LabelWidth = 115
        Me.cmbKorrektursignal.Name = "cmbKorrektursignal"
        Me.cmbKorrektursignal.StringData = New String() {"CMR", "CMR plus", "RTCM V2.3", "RTCM V3.x"}
        Me.cmbKorrektursignal.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.Left
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(133, 208)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 66
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cmdAbbrechen.ForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToRight)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.Left
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(228, 208)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAbbrechen.TabIndex = 67
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.Right
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'txtServerURL
        '
        Me.txtServerURL.Beschreibung_OnScreen_Tastatur = "Server-URL:"
        Me.txtServerURL.Disto_unterstützt = False
        Me.txtServerURL.Height = 18
        Me.txtServerURL.ist_PNR_Feld = False
        Me.txtServerURL.Label = "Server-URL (opt.):"
        Me.txtServerURL.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtServerURL.LabelDrawShortcuts = True
        Me.txtServerURL.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServerURL.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtServerURL.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtServerURL.LabelWidth = 115
        Me.txtServerURL.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.txtServerURL.Name = "txtServerURL"
        Me.txtServerURL.PNR_AltNeu_Einfärbung = False
        Me.txtServerURL.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'Item10
        '
        Me.Item10.Enabled = False
        Me.Item10.Height = 4
        Me.Item10.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item10.Name = "Item10"
        '
        'cmdIPAnhandURLErmitteln
        '
        Me.cmdIPAnhandURLErmitteln.ButtonLike = True
        Me.cmdIPAnhandURLErmitteln.Enabled = False
        Me.cmdIPAnhandURLErmitteln.GradientColor_Focused = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdIPAnhandURLErmitteln.GradientColor_Normal = New Renvaren.Drawing.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Drawing.FillDirection.Horizontal)
        Me.cmdIPAnhandURLErmitteln.Height = 18
        Me.cmdIPAnhandURLErmitteln.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.cmdIPAnhandURLErmitteln.Label = "-"
        Me.cmdIPAnhandURLErmitteln.LabelDrawShortcuts = True
        Me.cmdIPAnhandURLErmitteln.LabelHeight = 0
        Me.cmdIPAnhandURLErmitteln.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmdIPAnhandURLErmitteln.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmdIPAnhandURLErmitteln.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        Me.cmdIPAnhandURLErmitteln.Name = "cmdIPAnhandURLErmitteln"
        Me.cmdIPAnhandURLErmitteln.NewLine = False
        Me.cmdIPAnhandURLErmitteln.Rechtsklick_möglich = False
        Me.cmdIPAnhandURLErmitteln.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.LabelTop
        Me.cmdIPAnhandURLErmitteln.Text = "aus URL ermitteln"
        Me.cmdIPAnhandURLErmitteln.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdIPAnhandURLErmitteln.TextDrawShortcuts = False
        Me.cmdIPAnhandURLErmitteln.TextFont = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIPAnhandURLErmitteln.TextShortcutBackColor = System.Drawing.Color.Black
        Me.cmdIPAnhandURLErmitteln.TextShortcutForeColor = System.Drawing.Color.White
        '
        'ctrlGNSS_RTK_Profil
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.lbTitel)
        Me.Controls.Add(Me.DetailView_MideVo1)
        Me.Name = "ctrlGNSS_RTK_Profil"
        Me.Size = New System.Drawing.Size(320, 240)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbTitel As System.Windows.Forms.Label
    Friend WithEvents DetailView_MideVo1 As DetailView_MideVo
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtProfilname As ItemTextBox_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtBenutzername As ItemTextBox_MideVo
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtKennwort As ItemTextBox_MideVo
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtMountPoint As ItemTextBox_MideVo
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtIP As ItemTextBox_MideVo
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtPort As ItemTextBox_MideVo
    Friend WithEvents Item9 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbKorrektursignal As ItemCombobox_MideVo
    Friend WithEvents cmdMountPoint_Abfrage As ItemLink_MideVo
    Friend WithEvents cmbProfilart As ItemCombobox_MideVo
    Friend WithEvents txtServerURL As ItemTextBox_MideVo
    Friend WithEvents Item10 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdIPAnhandURLErmitteln As ItemLink_MideVo
End Class
