<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlBitteWarten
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
        Me.ProgressBar1 = New MideVo_Controls.ProgressBar_MideVo()
        Me.DetailView1 = New DetailView_MideVo()
        Me.itmTitel = New Renvaren.Controls.DetailView.Item()
        Me.itmInfotext = New Renvaren.Controls.DetailView.Item()
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackgroundColor = System.Drawing.Color.White
        Me.ProgressBar1.BarColor = System.Drawing.Color.RoyalBlue
        Me.ProgressBar1.BarGradientColor = New Renvaren.Controls.ProgressBar.GradientColor(System.Drawing.Color.MediumBlue, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.AliceBlue, 50, 50, Renvaren.Controls.ProgressBar.FillDirection.BottomTop)
        Me.ProgressBar1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ProgressBar1.ForeColor = System.Drawing.Color.Black
        Me.ProgressBar1.Location = New System.Drawing.Point(5, 73)
        Me.ProgressBar1.MarqueeBlockCount = 6
        Me.ProgressBar1.MarqueeStyle = Renvaren.Controls.ProgressBar.ProgressBarMarqueeStyle.SegmentsRightToLeft
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.ShowText = True
        Me.ProgressBar1.Size = New System.Drawing.Size(235, 32)
        Me.ProgressBar1.TabIndex = 5
        Me.ProgressBar1.Text = "60%"
        Me.ProgressBar1.Value = 60
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.TopBottom)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.itmTitel)
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.itmInfotext)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(245, 108)
        Me.DetailView1.TabIndex = 6
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'itmTitel
        '
        Me.itmTitel.Enabled = False
        Me.itmTitel.Height = 0
        Me.itmTitel.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmTitel.Label = "Titel"
        Me.itmTitel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmTitel.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.itmTitel.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.itmTitel.Name = "itmTitel"
        Me.itmTitel.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        '
        'itmInfotext
        '
        Me.itmInfotext.Height = 0
        Me.itmInfotext.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmInfotext.Label = "Bitte warten..."
        Me.itmInfotext.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.itmInfotext.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.itmInfotext.LabelHeight = 20
        Me.itmInfotext.Name = "itmInfotext"
        Me.itmInfotext.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Heading
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.ThickRaisedLine
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftRight)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomTop)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftRight)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdAbbrechen.Location = New System.Drawing.Point(60, 40)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(125, 29)
        Me.cmdAbbrechen.StretchImage = True
        Me.cmdAbbrechen.TabIndex = 63
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.Visible = False
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 2
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'ctrlBitteWarten
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlBitteWarten"
        Me.Size = New System.Drawing.Size(245, 108)
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressBar1 As MideVo_Controls.ProgressBar_MideVo
    Public WithEvents DetailView1 As DetailView_MideVo
    Public WithEvents itmInfotext As Renvaren.Controls.DetailView.Item
    Public WithEvents itmTitel As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item

End Class
