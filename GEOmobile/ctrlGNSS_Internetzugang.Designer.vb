<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlGNSS_Internetzugang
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlGNSS_Internetzugang))
        Me.DetailView_MideVo1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.txtProfilname = New ItemTextBox_MideVo()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.txtAPN = New ItemTextBox_MideVo()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.txtPIN = New ItemTextBox_MideVo()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.txtBenutzername = New ItemTextBox_MideVo()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.txtKennwort = New ItemTextBox_MideVo()
        Me.lbTitel = New System.Windows.Forms.Label()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView_MideVo1
        '
        Me.DetailView_MideVo1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView_MideVo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView_MideVo1.EnableDesignTimeCustomItems = True
        Me.DetailView_MideVo1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.WhiteSmoke, Renvaren.Controls.DetailView.FillDirection.WestToEast)
        Me.DetailView_MideVo1.GradientColor_erzwingen = False
        Me.DetailView_MideVo1.Items.Add(Me.Item1)
        Me.DetailView_MideVo1.Items.Add(Me.txtProfilname)
        Me.DetailView_MideVo1.Items.Add(Me.Item2)
        Me.DetailView_MideVo1.Items.Add(Me.Item3)
        Me.DetailView_MideVo1.Items.Add(Me.Item4)
        Me.DetailView_MideVo1.Items.Add(Me.txtAPN)
        Me.DetailView_MideVo1.Items.Add(Me.Item5)
        Me.DetailView_MideVo1.Items.Add(Me.txtPIN)
        Me.DetailView_MideVo1.Items.Add(Me.Item6)
        Me.DetailView_MideVo1.Items.Add(Me.txtBenutzername)
        Me.DetailView_MideVo1.Items.Add(Me.Item7)
        Me.DetailView_MideVo1.Items.Add(Me.txtKennwort)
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
        Me.txtProfilname.Height = 18
        Me.txtProfilname.ist_PNR_Feld = False
        Me.txtProfilname.Label = "Profilname:"
        Me.txtProfilname.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProfilname.LabelDrawShortcuts = True
        Me.txtProfilname.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtProfilname.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtProfilname.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtProfilname.LabelWidth = 110
        Me.txtProfilname.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtProfilname.Name = "txtProfilname"
        Me.txtProfilname.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 12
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
        Me.Item3.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Separator
        Me.Item3.TextBackColor = System.Drawing.Color.Black
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 12
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'txtAPN
        '
        Me.txtAPN.Beschreibung_OnScreen_Tastatur = "APN:"
        Me.txtAPN.Height = 18
        Me.txtAPN.ist_PNR_Feld = False
        Me.txtAPN.Label = "APN:"
        Me.txtAPN.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAPN.LabelDrawShortcuts = True
        Me.txtAPN.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtAPN.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtAPN.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtAPN.LabelWidth = 110
        Me.txtAPN.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtAPN.Name = "txtAPN"
        Me.txtAPN.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 8
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'txtPIN
        '
        Me.txtPIN.Beschreibung_OnScreen_Tastatur = "PIN:"
        Me.txtPIN.Height = 18
        Me.txtPIN.ist_PNR_Feld = False
        Me.txtPIN.ItemWidth = 170
        Me.txtPIN.Label = "PIN:"
        Me.txtPIN.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPIN.LabelDrawShortcuts = True
        Me.txtPIN.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtPIN.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtPIN.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtPIN.LabelWidth = 110
        Me.txtPIN.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPIN.MaxLength = 4
        Me.txtPIN.Name = "txtPIN"
        Me.txtPIN.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 8
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        '
        'txtBenutzername
        '
        Me.txtBenutzername.Beschreibung_OnScreen_Tastatur = "Benutzername:"
        Me.txtBenutzername.Height = 18
        Me.txtBenutzername.ist_PNR_Feld = False
        Me.txtBenutzername.Label = "Benutzername:"
        Me.txtBenutzername.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBenutzername.LabelDrawShortcuts = True
        Me.txtBenutzername.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtBenutzername.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtBenutzername.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtBenutzername.LabelWidth = 110
        Me.txtBenutzername.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtBenutzername.Name = "txtBenutzername"
        Me.txtBenutzername.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 8
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item7.Name = "Item7"
        '
        'txtKennwort
        '
        Me.txtKennwort.Beschreibung_OnScreen_Tastatur = "Kennwort:"
        Me.txtKennwort.Height = 18
        Me.txtKennwort.ist_PNR_Feld = False
        Me.txtKennwort.Label = "Kennwort:"
        Me.txtKennwort.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKennwort.LabelDrawShortcuts = True
        Me.txtKennwort.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtKennwort.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtKennwort.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtKennwort.LabelWidth = 110
        Me.txtKennwort.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtKennwort.Name = "txtKennwort"
        Me.txtKennwort.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'lbTitel
        '
        Me.lbTitel.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lbTitel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbTitel.ForeColor = System.Drawing.Color.Black
        Me.lbTitel.Location = New System.Drawing.Point(0, 0)
        Me.lbTitel.Name = "lbTitel"
        Me.lbTitel.Size = New System.Drawing.Size(320, 17)
        Me.lbTitel.Text = "Internetzugang konfigurieren"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Dot
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.SouthToNorth)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.WestToEast)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.SouthToNorth)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.Left
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(133, 208)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 64
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Dot
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.ForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.SouthToNorth)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.WestToEast)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.SouthToNorth)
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
        Me.cmdAbbrechen.TabIndex = 65
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.Far
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'ctrlGNSS_Internetzugang
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.lbTitel)
        Me.Controls.Add(Me.DetailView_MideVo1)
        Me.Name = "ctrlGNSS_Internetzugang"
        Me.Size = New System.Drawing.Size(320, 240)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView_MideVo1 As DetailView_MideVo
    Friend WithEvents lbTitel As System.Windows.Forms.Label
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo

    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtProfilname As ItemTextBox_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtAPN As ItemTextBox_MideVo
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtPIN As ItemTextBox_MideVo
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtBenutzername As ItemTextBox_MideVo
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtKennwort As ItemTextBox_MideVo

End Class
