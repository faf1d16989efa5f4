<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlPunktDetails_Mivimextion
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlPunktDetails_Mivimextion))
        Me.DetailView1 = New DetailView_MideVo()
        Me.HeaderTitel = New Renvaren.Controls.DetailView.Item()
        Me.Item8 = New Renvaren.Controls.DetailView.Item()
        Me.txtPNR = New Renvaren.Controls.DetailView.Item()
        Me.txtOA = New Renvaren.Controls.DetailView.Item()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.txtALKIS_Genauigkeit = New Renvaren.Controls.DetailView.Item()
        Me.txtALKIS_Description = New Renvaren.Controls.DetailView.Item()
        Me.txtY = New Renvaren.Controls.DetailView.Item()
        Me.txtX = New Renvaren.Controls.DetailView.Item()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.txtPNR2 = New Renvaren.Controls.DetailView.Item()
        Me.txtOA2 = New Renvaren.Controls.DetailView.Item()
        Me.txtALKIS_Genauigkeit2 = New Renvaren.Controls.DetailView.Item()
        Me.txtALKIS_Description2 = New Renvaren.Controls.DetailView.Item()
        Me.txtY2 = New Renvaren.Controls.DetailView.Item()
        Me.txtX2 = New Renvaren.Controls.DetailView.Item()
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
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.DarkGray, Renvaren.Controls.DetailView.FillDirection.Vertical)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.HeaderTitel)
        Me.DetailView1.Items.Add(Me.Item8)
        Me.DetailView1.Items.Add(Me.txtPNR)
        Me.DetailView1.Items.Add(Me.txtOA)
        Me.DetailView1.Items.Add(Me.txtALKIS_Genauigkeit)
        Me.DetailView1.Items.Add(Me.txtALKIS_Description)
        Me.DetailView1.Items.Add(Me.txtY)
        Me.DetailView1.Items.Add(Me.txtX)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.txtPNR2)
        Me.DetailView1.Items.Add(Me.txtOA2)
        Me.DetailView1.Items.Add(Me.txtALKIS_Genauigkeit2)
        Me.DetailView1.Items.Add(Me.txtALKIS_Description2)
        Me.DetailView1.Items.Add(Me.txtY2)
        Me.DetailView1.Items.Add(Me.txtX2)
        Me.DetailView1.LabelWidth = 56
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.Top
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
        Me.HeaderTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.[New]
        '
        'Item8
        '
        Me.Item8.Height = 15
        Me.Item8.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item8.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Item8.LabelHeight = 0
        Me.Item8.Name = "Item8"
        Me.Item8.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.[New]
        Me.Item8.Text = "Ursprung:"
        Me.Item8.TextFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        '
        'txtPNR
        '
        Me.txtPNR.Height = 15
        Me.txtPNR.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtPNR.ItemWidth = 195
        Me.txtPNR.Label = "PNR:"
        Me.txtPNR.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR.LabelWidth = 45
        Me.txtPNR.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtPNR.Name = "txtPNR"
        '
        'txtOA
        '
        Me.txtOA.Height = 15
        Me.txtOA.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtOA.ItemWidth = 140
        Me.txtOA.Label = "OA:"
        Me.txtOA.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtOA.LabelWidth = 45
        Me.txtOA.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtOA.Name = "txtOA"
        '
        'Item1
        '
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.LabelHeight = 4
        Me.Item1.Name = "Item1"
        Me.Item1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.[New]
        Me.Item1.Text = "Ziel:"
        Me.Item1.TextFont = New System.Drawing.Font("Tahoma", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        '
        'txtALKIS_Genauigkeit
        '
        Me.txtALKIS_Genauigkeit.Height = 15
        Me.txtALKIS_Genauigkeit.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtALKIS_Genauigkeit.ItemWidth = 120
        Me.txtALKIS_Genauigkeit.Label = "GST:"
        Me.txtALKIS_Genauigkeit.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_Genauigkeit.LabelWidth = 45
        Me.txtALKIS_Genauigkeit.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtALKIS_Genauigkeit.Name = "txtALKIS_Genauigkeit"
        '
        'txtALKIS_Description
        '
        Me.txtALKIS_Description.Height = 15
        Me.txtALKIS_Description.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtALKIS_Description.ItemWidth = 120
        Me.txtALKIS_Description.Label = "DES:"
        Me.txtALKIS_Description.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_Description.LabelWidth = 45
        Me.txtALKIS_Description.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtALKIS_Description.Name = "txtALKIS_Description"
        Me.txtALKIS_Description.NewLine = False
        '
        'txtY
        '
        Me.txtY.Height = 15
        Me.txtY.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtY.ItemWidth = 190
        Me.txtY.Label = "Y:"
        Me.txtY.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtY.LabelWidth = 45
        Me.txtY.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtY.Name = "txtY"
        '
        'txtX
        '
        Me.txtX.Height = 15
        Me.txtX.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtX.ItemWidth = 190
        Me.txtX.Label = "X:"
        Me.txtX.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtX.LabelWidth = 45
        Me.txtX.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtX.Name = "txtX"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Underline
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToUpLeft)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToDown)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToUpLeft)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.TopRight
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
        'txtPNR2
        '
        Me.txtPNR2.Height = 15
        Me.txtPNR2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtPNR2.ItemWidth = 165
        Me.txtPNR2.Label = "PNR:"
        Me.txtPNR2.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtPNR2.LabelWidth = 45
        Me.txtPNR2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtPNR2.Name = "txtPNR2"
        '
        'txtOA2
        '
        Me.txtOA2.Height = 15
        Me.txtOA2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtOA2.Label = "OA:"
        Me.txtOA2.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtOA2.LabelWidth = 45
        Me.txtOA2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtOA2.Name = "txtOA2"
        '
        'txtALKIS_Genauigkeit2
        '
        Me.txtALKIS_Genauigkeit2.Height = 15
        Me.txtALKIS_Genauigkeit2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtALKIS_Genauigkeit2.ItemWidth = 120
        Me.txtALKIS_Genauigkeit2.Label = "GST:"
        Me.txtALKIS_Genauigkeit2.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_Genauigkeit2.LabelWidth = 45
        Me.txtALKIS_Genauigkeit2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtALKIS_Genauigkeit2.Name = "txtALKIS_Genauigkeit2"
        '
        'txtALKIS_Description2
        '
        Me.txtALKIS_Description2.Height = 15
        Me.txtALKIS_Description2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtALKIS_Description2.ItemWidth = 120
        Me.txtALKIS_Description2.Label = "DES:"
        Me.txtALKIS_Description2.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtALKIS_Description2.LabelWidth = 45
        Me.txtALKIS_Description2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtALKIS_Description2.Name = "txtALKIS_Description2"
        Me.txtALKIS_Description2.NewLine = False
        '
        'txtY2
        '
        Me.txtY2.Height = 15
        Me.txtY2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtY2.ItemWidth = 190
        Me.txtY2.Label = "Y:"
        Me.txtY2.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtY2.LabelWidth = 45
        Me.txtY2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtY2.Name = "txtY2"
        '
        'txtX2
        '
        Me.txtX2.Height = 15
        Me.txtX2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.txtX2.ItemWidth = 190
        Me.txtX2.Label = "X:"
        Me.txtX2.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtX2.LabelWidth = 45
        Me.txtX2.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.txtX2.Name = "txtX2"
        '
        'ctrlPunktDetails_Mivimextion
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlPunktDetails_Mivimextion"
        Me.Size = New System.Drawing.Size(280, 220)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents HeaderTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item8 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtPNR As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtOA As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtALKIS_Genauigkeit As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtALKIS_Description As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtY As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtX As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents txtPNR2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtOA2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtALKIS_Genauigkeit2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtALKIS_Description2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtY2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtX2 As Renvaren.Controls.DetailView.Item

End Class
