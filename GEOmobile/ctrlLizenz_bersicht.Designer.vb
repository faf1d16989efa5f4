<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlLizenzübersicht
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlLizenzübersicht))
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.ItemBüroname = New Renvaren.Controls.DetailView.Item()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.ItemGerätename = New Renvaren.Controls.DetailView.Item()
        Me.ItemSeriennummer = New Renvaren.Controls.DetailView.Item()
        Me.Item3 = New Renvaren.Controls.DetailView.Item()
        Me.ItemMIDEVO = New Renvaren.Controls.DetailView.Item()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.ItemKANAL = New Renvaren.Controls.DetailView.Item()
        Me.Item5 = New Renvaren.Controls.DetailView.Item()
        Me.ItemGPS_AUSTAUSCH = New Renvaren.Controls.DetailView.Item()
        Me.Item4 = New Renvaren.Controls.DetailView.Item()
        Me.ItemGPS_ERFASSUNG = New Renvaren.Controls.DetailView.Item()
        Me.Item6 = New Renvaren.Controls.DetailView.Item()
        Me.ItemTELEMETRIE = New Renvaren.Controls.DetailView.Item()
        Me.Item7 = New Renvaren.Controls.DetailView.Item()
        Me.ItemGeoid = New Renvaren.Controls.DetailView.Item()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Etched
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(85, 180)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(100, 29)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Black
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.Enabled = False
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.WhiteSmoke, Renvaren.Controls.DetailView.FillDirection.LeftToRight)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.ItemBüroname)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.ItemGerätename)
        Me.DetailView1.Items.Add(Me.ItemSeriennummer)
        Me.DetailView1.Items.Add(Me.Item3)
        Me.DetailView1.Items.Add(Me.ItemMIDEVO)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.ItemKANAL)
        Me.DetailView1.Items.Add(Me.Item5)
        Me.DetailView1.Items.Add(Me.ItemGPS_AUSTAUSCH)
        Me.DetailView1.Items.Add(Me.Item4)
        Me.DetailView1.Items.Add(Me.ItemGPS_ERFASSUNG)
        Me.DetailView1.Items.Add(Me.Item6)
        Me.DetailView1.Items.Add(Me.ItemTELEMETRIE)
        Me.DetailView1.Items.Add(Me.Item7)
        Me.DetailView1.Items.Add(Me.ItemGeoid)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(270, 215)
        Me.DetailView1.TabIndex = 4
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'HeaderTitel
        '
        Me.HeaderTitel.Height = 0
        Me.HeaderTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel.Label = "Lizenzübersicht"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 1
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'ItemBüroname
        '
        Me.ItemBüroname.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemBüroname.Label = "Lizenziert für:"
        Me.ItemBüroname.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemBüroname.LabelWidth = 0
        Me.ItemBüroname.Name = "ItemBüroname"
        Me.ItemBüroname.Text = "Vermessungsbüro 01234567890123456"
        Me.ItemBüroname.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemBüroname.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Underline)
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 1
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.Name = "Item8"
        '
        'ItemGerätename
        '
        Me.ItemGerätename.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemGerätename.Label = "Gerätename:"
        Me.ItemGerätename.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemGerätename.LabelWidth = 135
        Me.ItemGerätename.Name = "ItemGerätename"
        Me.ItemGerätename.Text = "abcdefghijklm..."
        '
        'ItemSeriennummer
        '
        Me.ItemSeriennummer.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemSeriennummer.Label = "Seriennummer:"
        Me.ItemSeriennummer.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemSeriennummer.LabelWidth = 135
        Me.ItemSeriennummer.Name = "ItemSeriennummer"
        Me.ItemSeriennummer.Text = "1234567890"
        Me.ItemSeriennummer.Visible = False
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 10
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'ItemMIDEVO
        '
        Me.ItemMIDEVO.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemMIDEVO.Label = "NorbeTia (Basis):"
        Me.ItemMIDEVO.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemMIDEVO.LabelWidth = 135
        Me.ItemMIDEVO.Name = "ItemMIDEVO"
        Me.ItemMIDEVO.Text = "Vollversion"
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 2
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'ItemKANAL
        '
        Me.ItemKANAL.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemKANAL.Label = "Kanalaufnahme:"
        Me.ItemKANAL.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemKANAL.LabelWidth = 135
        Me.ItemKANAL.Name = "ItemKANAL"
        Me.ItemKANAL.Text = "Vollversion"
        '
        'Item5
        '
        Me.Item5.Enabled = False
        Me.Item5.Height = 2
        Me.Item5.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item5.Name = "Item5"
        '
        'ItemGPS_AUSTAUSCH
        '
        Me.ItemGPS_AUSTAUSCH.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemGPS_AUSTAUSCH.Label = "GPS - Datenaustausch:"
        Me.ItemGPS_AUSTAUSCH.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemGPS_AUSTAUSCH.LabelWidth = 135
        Me.ItemGPS_AUSTAUSCH.Name = "ItemGPS_AUSTAUSCH"
        Me.ItemGPS_AUSTAUSCH.Text = "Vollversion"
        '
        'Item4
        '
        Me.Item4.Enabled = False
        Me.Item4.Height = 2
        Me.Item4.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item4.Name = "Item4"
        '
        'ItemGPS_ERFASSUNG
        '
        Me.ItemGPS_ERFASSUNG.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemGPS_ERFASSUNG.Label = "GPS - Erfassung:"
        Me.ItemGPS_ERFASSUNG.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemGPS_ERFASSUNG.LabelWidth = 135
        Me.ItemGPS_ERFASSUNG.Name = "ItemGPS_ERFASSUNG"
        Me.ItemGPS_ERFASSUNG.Text = "keine Lizenz"
        '
        'Item6
        '
        Me.Item6.Enabled = False
        Me.Item6.Height = 2
        Me.Item6.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item6.Name = "Item6"
        '
        'ItemTELEMETRIE
        '
        Me.ItemTELEMETRIE.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemTELEMETRIE.Label = "Telemetrietachymeter:"
        Me.ItemTELEMETRIE.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemTELEMETRIE.LabelWidth = 135
        Me.ItemTELEMETRIE.Name = "ItemTELEMETRIE"
        Me.ItemTELEMETRIE.Text = "DEMO (dd.MM.yyyy)"
        '
        'Item7
        '
        Me.Item7.Enabled = False
        Me.Item7.Height = 2
        Me.Item7.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item7.Name = "Item7"
        '
        'ItemGeoid
        '
        Me.ItemGeoid.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemGeoid.Label = "Geoidhöhen:"
        Me.ItemGeoid.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemGeoid.LabelWidth = 135
        Me.ItemGeoid.Name = "ItemGeoid"
        Me.ItemGeoid.Text = "DEMO (dd.MM.yyyy)"
        '
        'ctrlLizenzübersicht
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlLizenzübersicht"
        Me.Size = New System.Drawing.Size(270, 215)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemBüroname As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemMIDEVO As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemKANAL As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item5 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemGPS_AUSTAUSCH As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item4 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemGPS_ERFASSUNG As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item6 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemTELEMETRIE As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item7 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemGeoid As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemGerätename As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemSeriennummer As Renvaren.Controls.DetailView.Item

End Class
