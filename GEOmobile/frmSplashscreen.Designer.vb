<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplashscreen
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplashscreen))
        Me.ProgressBar1 = New MideVo_Controls.ProgressBar_MideVo()
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.lbInfo = New Renvaren.Controls.DetailView.Item()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.lbVersion = New Renvaren.Controls.DetailView.Item()
        Me.ItemPicture_MideVo1 = New ItemPicture_MideVo()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackgroundColor = System.Drawing.Color.White
        Me.ProgressBar1.BarColor = System.Drawing.Color.RoyalBlue
        Me.ProgressBar1.BarGradientColor = New Renvaren.Controls.ProgressBar.GradientColor(System.Drawing.Color.DarkBlue, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.LightSteelBlue, 50, 50, Renvaren.Controls.ProgressBar.FillDirection.Horizontal)
        Me.ProgressBar1.BorderColor = System.Drawing.Color.Black
        Me.ProgressBar1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ProgressBar1.ForeColor = System.Drawing.Color.Black
        Me.ProgressBar1.Location = New System.Drawing.Point(40, 168)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.ShowText = True
        Me.ProgressBar1.Size = New System.Drawing.Size(240, 32)
        Me.ProgressBar1.TabIndex = 4
        Me.ProgressBar1.Text = "60%"
        Me.ProgressBar1.Value = 60
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.Vertical)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.lbInfo)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.lbVersion)
        Me.DetailView1.Items.Add(Me.ItemPicture_MideVo1)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.SeparatorWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 7
        Me.DetailView1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 125
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'lbInfo
        '
        Me.lbInfo.Height = 40
        Me.lbInfo.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.lbInfo.LabelHeight = 0
        Me.lbInfo.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Center
        Me.lbInfo.Name = "lbInfo"
        Me.lbInfo.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.NoButton
        Me.lbInfo.Text = "wird gestartet... "
        Me.lbInfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lbInfo.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 55
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.Name = "Item2"
        '
        'lbVersion
        '
        Me.lbVersion.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.lbVersion.LabelHeight = 0
        Me.lbVersion.Name = "lbVersion"
        Me.lbVersion.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.NoButton
        Me.lbVersion.Text = "Version jj.mm.dd.x"
        Me.lbVersion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ItemPicture_MideVo1
        '
        Me.ItemPicture_MideVo1.AutoTransparent = True
        Me.ItemPicture_MideVo1.Enabled = False
        Me.ItemPicture_MideVo1.freie_Positionierung = True
        Me.ItemPicture_MideVo1.Image = CType(resources.GetObject("ItemPicture_MideVo1.Image"), System.Drawing.Bitmap)
        Me.ItemPicture_MideVo1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPicture_MideVo1.LabelHeight = 0
        Me.ItemPicture_MideVo1.Name = "ItemPicture_MideVo1"
        Me.ItemPicture_MideVo1.Stretch_Image = True
        Me.ItemPicture_MideVo1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.NoButton
        Me.ItemPicture_MideVo1.XY_Position_auf_Detailview = New System.Drawing.Rectangle(0, 25, 320, 92)
        '
        'frmSplashscreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplashscreen"
        Me.Text = "NorbeTia Splash"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressBar1 As MideVo_Controls.ProgressBar_MideVo
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbInfo As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents lbVersion As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPicture_MideVo1 As ItemPicture_MideVo
End Class
