<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlHinweis_mit_Timeout
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlHinweis_mit_Timeout))
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.DetailView1 = New DetailView_MideVo()
        Me.ItemHinweis = New Renvaren.Controls.DetailView.Item()
        Me.ItemPicture_GeoInt1 = New ItemPicture_MideVo()
        Me.ImageList_VGA = New System.Windows.Forms.ImageList()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.EnableDesignTimeCustomItems = True
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.DarkGray, System.Drawing.Color.WhiteSmoke, Renvaren.Controls.DetailView.FillDirection.LeftToRight)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.ItemHinweis)
        Me.DetailView1.Items.Add(Me.ItemPicture_GeoInt1)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(238, 78)
        Me.DetailView1.TabIndex = 1
        Me.DetailView1.UseGradient = True
        '
        'ItemHinweis
        '
        Me.ItemHinweis.Height = 80
        Me.ItemHinweis.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemHinweis.LabelWidth = 0
        Me.ItemHinweis.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Bottom
        Me.ItemHinweis.Name = "ItemHinweis"
        Me.ItemHinweis.Text = "Hinweistext"
        Me.ItemHinweis.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ItemHinweis.TextFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'ItemPicture_GeoInt1
        '
        Me.ItemPicture_GeoInt1.Enabled = False
        Me.ItemPicture_GeoInt1.freie_Positionierung = True
        Me.ItemPicture_GeoInt1.Image = Nothing
        Me.ItemPicture_GeoInt1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPicture_GeoInt1.Name = "ItemPicture_GeoInt1"
        Me.ItemPicture_GeoInt1.Stretch_Image = True
        Me.ItemPicture_GeoInt1.XY_Position_auf_Detailview = New System.Drawing.Rectangle(16, 24, 32, 32)
        '
        'ImageList_VGA
        '
        Me.ImageList_VGA.ImageSize = New System.Drawing.Size(64, 64)
        Me.ImageList_VGA.Images.Clear()
        Me.ImageList_VGA.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList_VGA.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageList_VGA.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        '
        'ctrlHinweis_mit_Timeout
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlHinweis_mit_Timeout"
        Me.Size = New System.Drawing.Size(238, 78)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents ItemHinweis As Renvaren.Controls.DetailView.Item
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ItemPicture_GeoInt1 As ItemPicture_MideVo
    Friend WithEvents ImageList_VGA As System.Windows.Forms.ImageList

End Class
