<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlPunktDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlPunktDetails))
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNR = New Renvaren.Controls.DetailView.Item()
        Me.txtSY = New Renvaren.Controls.DetailView.Item()
        Me.txtOA = New Renvaren.Controls.DetailView.Item()
        Me.txtALKIS_ABM = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderLagen = New Renvaren.Controls.DetailView.Item()
        Me.txtLST = New Renvaren.Controls.DetailView.Item()
        Me.txtALKIS_Genauigkeit = New Renvaren.Controls.DetailView.Item()
        Me.txtALKIS_Koordstatus = New Renvaren.Controls.DetailView.Item()
        Me.txtALKIS_Description = New Renvaren.Controls.DetailView.Item()
        Me.txtY = New Renvaren.Controls.DetailView.Item()
        Me.txtX = New Renvaren.Controls.DetailView.Item()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.HeaderHöhen = New Renvaren.Controls.DetailView.Item()
        Me.txtHST = New Renvaren.Controls.DetailView.Item()
        Me.txtZ = New Renvaren.Controls.DetailView.Item()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.TouchRadioButton2 = New Renvaren.Controls.CommonControls.TouchRadioButton()
        Me.TouchRadioButton1 = New Renvaren.Controls.CommonControls.TouchRadioButton()
        Me.cmbArt = New System.Windows.Forms.ComboBox()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.DetailView1.BackColor = System.Drawing.Color.Gainsboro
        Me.DetailView1.DisabledForeColor = System.Drawing.Color.Silver
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.ForeColor = System.Drawing.Color.Black
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.DarkGray, Renvaren.Controls.DetailView.FillDirection.DownwardDiagonal)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.txtPNR)
        Me.DetailView1.Items.Add(Me.txtSY)
        Me.DetailView1.Items.Add(Me.txtOA)
        Me.DetailView1.Items.Add(Me.txtALKIS_ABM)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.HeaderLagen)
        Me.DetailView1.Items.Add(Me.txtLST)
        Me.DetailView1.Items.Add(Me.txtALKIS_Genauigkeit)
        Me.DetailView1.Items.Add(Me.txtALKIS_Koordstatus)
        Me.DetailView1.Items.Add(Me.txtALKIS_Description)
        Me.DetailView1.Items.Add(Me.txtY)
        Me.DetailView1.Items.Add(Me.txtX)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.HeaderHöhen)
        Me.DetailView1.Items.Add(Me.txtHST)
        Me.DetailView1.Items.Add(Me.txtZ)
        Me.DetailView1.LabelWidth = 56
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.Buttons
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.SeparatorWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(280, 220)
        Me.DetailView1.TabIndex = 100
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseClickVisualize = True
        Me.DetailView1.UseGradient = True
        '
        'HeaderTitel
        '
        Me.HeaderTitel.Enabled = False
        Me.HeaderTitel.Height = 0
        Me.HeaderTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderTitel.Label = "Punktdetails"
        Me.HeaderTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderTitel.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderTitel.Name = "HeaderTitel"
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item8
        '
        Me.Item8.Enabled = False
        Me.Item8.Height = 1
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.Name = "Item8"
        '
        'txtPNR
        '
        Me.txtPNR.Height = 19
        Me.txtPNR.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtPNR.ItemWidth = 195
        Me.txtPNR.Label = "PNR:"
        Me.txtPNR.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR.LabelWidth = 45
        Me.txtPNR.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtPNR.Name = "txtPNR"
        Me.txtPNR.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtSY
        '
        Me.txtSY.Height = 19
        Me.txtSY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtSY.ItemWidth = 70
        Me.txtSY.Label = "SY:"
        Me.txtSY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSY.LabelWidth = 30
        Me.txtSY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtSY.Name = "txtSY"
        Me.txtSY.NewLine = False
        Me.txtSY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtOA
        '
        Me.txtOA.Height = 19
        Me.txtOA.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtOA.ItemWidth = 140
        Me.txtOA.Label = "OA:"
        Me.txtOA.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtOA.LabelWidth = 45
        Me.txtOA.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtOA.Name = "txtOA"
        Me.txtOA.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtALKIS_ABM
        '
        Me.txtALKIS_ABM.Height = 19
        Me.txtALKIS_ABM.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtALKIS_ABM.ItemWidth = 100
        Me.txtALKIS_ABM.Label = "ABM:"
        Me.txtALKIS_ABM.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_ABM.LabelWidth = 35
        Me.txtALKIS_ABM.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtALKIS_ABM.Name = "txtALKIS_ABM"
        Me.txtALKIS_ABM.NewLine = False
        Me.txtALKIS_ABM.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 4
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'HeaderLagen
        '
        Me.HeaderLagen.Enabled = False
        Me.HeaderLagen.Height = 20
        Me.HeaderLagen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderLagen.Label = "Lage 1"
        Me.HeaderLagen.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderLagen.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderLagen.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLagen.Name = "HeaderLagen"
        Me.HeaderLagen.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.HeaderLagen.Visible = False
        '
        'txtLST
        '
        Me.txtLST.Height = 19
        Me.txtLST.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtLST.ItemWidth = 140
        Me.txtLST.Label = "LST:"
        Me.txtLST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtLST.LabelWidth = 45
        Me.txtLST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtLST.Name = "txtLST"
        Me.txtLST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtALKIS_Genauigkeit
        '
        Me.txtALKIS_Genauigkeit.Height = 19
        Me.txtALKIS_Genauigkeit.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtALKIS_Genauigkeit.ItemWidth = 100
        Me.txtALKIS_Genauigkeit.Label = "GST:"
        Me.txtALKIS_Genauigkeit.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_Genauigkeit.LabelWidth = 35
        Me.txtALKIS_Genauigkeit.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtALKIS_Genauigkeit.Name = "txtALKIS_Genauigkeit"
        Me.txtALKIS_Genauigkeit.NewLine = False
        Me.txtALKIS_Genauigkeit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtALKIS_Genauigkeit.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtALKIS_Koordstatus
        '
        Me.txtALKIS_Koordstatus.Height = 19
        Me.txtALKIS_Koordstatus.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtALKIS_Koordstatus.ItemWidth = 140
        Me.txtALKIS_Koordstatus.Label = "KST:"
        Me.txtALKIS_Koordstatus.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_Koordstatus.LabelWidth = 45
        Me.txtALKIS_Koordstatus.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtALKIS_Koordstatus.Name = "txtALKIS_Koordstatus"
        Me.txtALKIS_Koordstatus.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtALKIS_Description
        '
        Me.txtALKIS_Description.Height = 19
        Me.txtALKIS_Description.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtALKIS_Description.ItemWidth = 100
        Me.txtALKIS_Description.Label = "DES:"
        Me.txtALKIS_Description.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_Description.LabelWidth = 35
        Me.txtALKIS_Description.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtALKIS_Description.Name = "txtALKIS_Description"
        Me.txtALKIS_Description.NewLine = False
        Me.txtALKIS_Description.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtALKIS_Description.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtY
        '
        Me.txtY.Height = 19
        Me.txtY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtY.ItemWidth = 190
        Me.txtY.Label = "Y:"
        Me.txtY.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtY.LabelWidth = 45
        Me.txtY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtY.Name = "txtY"
        Me.txtY.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtX
        '
        Me.txtX.Height = 19
        Me.txtX.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtX.ItemWidth = 190
        Me.txtX.Label = "X:"
        Me.txtX.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtX.LabelWidth = 45
        Me.txtX.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtX.Name = "txtX"
        Me.txtX.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 4
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'HeaderHöhen
        '
        Me.HeaderHöhen.Enabled = False
        Me.HeaderHöhen.Height = 20
        Me.HeaderHöhen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderHöhen.Label = "Höhe 1"
        Me.HeaderHöhen.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderHöhen.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderHöhen.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderHöhen.Name = "HeaderHöhen"
        Me.HeaderHöhen.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        Me.HeaderHöhen.Visible = False
        '
        'txtHST
        '
        Me.txtHST.Height = 19
        Me.txtHST.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtHST.ItemWidth = 140
        Me.txtHST.Label = "HST:"
        Me.txtHST.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtHST.LabelWidth = 45
        Me.txtHST.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtHST.Name = "txtHST"
        Me.txtHST.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'txtZ
        '
        Me.txtZ.Height = 19
        Me.txtZ.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtZ.ItemWidth = 190
        Me.txtZ.Label = "Z:"
        Me.txtZ.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtZ.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtZ.LabelWidth = 20
        Me.txtZ.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.txtZ.Name = "txtZ"
        Me.txtZ.NewLine = False
        Me.txtZ.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DownwardDiagonal)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.RightToLeft)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DownwardDiagonal)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(163, 182)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(114, 35)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'TouchRadioButton2
        '
        CType(Me.TouchRadioButton2, Renvaren.Controls.CommonControls.TouchCheckBox).BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(187, Byte), Integer))
        CType(Me.TouchRadioButton2, Renvaren.Controls.CommonControls.TouchCheckBox).CheckBoxSize = New System.Drawing.Size(14, 14)
        Me.TouchRadioButton2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.TouchRadioButton2.Location = New System.Drawing.Point(3, 202)
        Me.TouchRadioButton2.Name = "TouchRadioButton2"
        Me.TouchRadioButton2.Size = New System.Drawing.Size(145, 16)
        Me.TouchRadioButton2.TabIndex = 102
        Me.TouchRadioButton2.TabStop = False
        Me.TouchRadioButton2.Text = "anzeigen"
        CType(Me.TouchRadioButton2, Renvaren.Controls.CommonControls.TouchCheckBox).TextAlignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TouchRadioButton1
        '
        CType(Me.TouchRadioButton1, Renvaren.Controls.CommonControls.TouchCheckBox).BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        CType(Me.TouchRadioButton1, Renvaren.Controls.CommonControls.TouchCheckBox).CheckBoxSize = New System.Drawing.Size(14, 14)
        Me.TouchRadioButton1.Checked = True
        CType(Me.TouchRadioButton1, Renvaren.Controls.CommonControls.TouchCheckBox).CheckState = System.Windows.Forms.CheckState.Checked
        Me.TouchRadioButton1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.TouchRadioButton1.Location = New System.Drawing.Point(3, 182)
        Me.TouchRadioButton1.Name = "TouchRadioButton1"
        Me.TouchRadioButton1.Size = New System.Drawing.Size(145, 16)
        Me.TouchRadioButton1.TabIndex = 101
        Me.TouchRadioButton1.TabStop = False
        Me.TouchRadioButton1.Text = "Koordinaten anzeigen"
        '
        'cmbArt
        '
        Me.cmbArt.Enabled = False
        Me.cmbArt.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbArt.Items.Add("GST / OA")
        Me.cmbArt.Items.Add("DES / OA")
        Me.cmbArt.Items.Add("ABM / OA")
        Me.cmbArt.Items.Add("ABM / GST")
        Me.cmbArt.Location = New System.Drawing.Point(25, 200)
        Me.cmbArt.Name = "cmbArt"
        Me.cmbArt.Size = New System.Drawing.Size(75, 19)
        Me.cmbArt.TabIndex = 103
        Me.cmbArt.TabStop = False
        '
        'ctrlPunktDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cmbArt)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.TouchRadioButton2)
        Me.Controls.Add(Me.TouchRadioButton1)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlPunktDetails"
        Me.Size = New System.Drawing.Size(280, 220)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtPNR As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtSY As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtOA As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtALKIS_ABM As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderLagen As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtALKIS_Genauigkeit As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtALKIS_Koordstatus As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtALKIS_Description As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtY As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtX As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderHöhen As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtZ As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtLST As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtHST As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents TouchRadioButton2 As Renvaren.Controls.CommonControls.TouchRadioButton
    Friend WithEvents TouchRadioButton1 As Renvaren.Controls.CommonControls.TouchRadioButton
    Friend WithEvents cmbArt As System.Windows.Forms.ComboBox

End Class
