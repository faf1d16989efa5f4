<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlFileDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlFileDialog))
        Me.Label1 = New System.Windows.Forms.Label
        Me.DetailView_MideVo1 = New DetailView_MideVo
        Me.Item3 = New Renvaren.Controls.DetailView.Item
        Me.ItemFilter = New Renvaren.Controls.DetailView.Item
        Me.Item1 = New Renvaren.Controls.DetailView.Item
        Me.ItemDateiname = New Renvaren.Controls.DetailView.Item
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo
        Me.cmdAbbrechen = New MideVo_Controls.ImageButton_MideVo
        Me.NodeTemplate1 = New Renvaren.Controls.AdvancedTree.NodeTemplate
        Me.TextCell1 = New Renvaren.Controls.AdvancedTree.TextCell
        Me.NodeTemplate2 = New Renvaren.Controls.AdvancedTree.NodeTemplate
        Me.TextCell2 = New Renvaren.Controls.AdvancedTree.TextCell
        Me.txtDateiname = New MideVo_Controls.Textbox_MideVo
        Me.Tree_Verzeichnisse = New System.Windows.Forms.TreeView
        Me.ImageList16 = New System.Windows.Forms.ImageList
        Me.Tree_Dateien = New System.Windows.Forms.TreeView
        Me.cmbFilter = New System.Windows.Forms.ComboBox
        Me.ImageList32 = New System.Windows.Forms.ImageList
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(320, 17)
        Me.Label1.Text = "Datei auswählen..."
        '
        'DetailView_MideVo1
        '
        Me.DetailView_MideVo1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView_MideVo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView_MideVo1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.ToBottomRight)
        Me.DetailView_MideVo1.GradientColor_erzwingen = False
        Me.DetailView_MideVo1.Items.Add(Me.Item3)
        Me.DetailView_MideVo1.Items.Add(Me.ItemFilter)
        Me.DetailView_MideVo1.Items.Add(Me.Item1)
        Me.DetailView_MideVo1.Items.Add(Me.ItemDateiname)
        Me.DetailView_MideVo1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView_MideVo1.Name = "DetailView_MideVo1"
        Me.DetailView_MideVo1.ScrollbarWidth = 0
        Me.DetailView_MideVo1.SeparatorWidth = 0
        Me.DetailView_MideVo1.Size = New System.Drawing.Size(320, 220)
        Me.DetailView_MideVo1.TabIndex = 0
        Me.DetailView_MideVo1.UseGradient = True
        '
        'Item3
        '
        Me.Item3.Enabled = False
        Me.Item3.Height = 23
        Me.Item3.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item3.Name = "Item3"
        '
        'ItemFilter
        '
        Me.ItemFilter.Enabled = False
        Me.ItemFilter.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemFilter.Label = "Dateifilter:"
        Me.ItemFilter.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.ItemFilter.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemFilter.LabelWidth = 200
        Me.ItemFilter.Name = "ItemFilter"
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 127
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Name = "Item1"
        '
        'ItemDateiname
        '
        Me.ItemDateiname.Enabled = False
        Me.ItemDateiname.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemDateiname.Label = "Dateiname:"
        Me.ItemDateiname.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.ItemDateiname.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ItemDateiname.LabelWidth = 200
        Me.ItemDateiname.Name = "ItemDateiname"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Single
        Me.cmdOK.Enabled = False
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottomRight)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToTopRight)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottomRight)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(133, 188)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 30
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdAbbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Single
        Me.cmdAbbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAbbrechen.ForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottomRight)
        Me.cmdAbbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToTopRight)
        Me.cmdAbbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToBottomRight)
        Me.cmdAbbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdAbbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
        Me.cmdAbbrechen.ImageDefault = CType(resources.GetObject("cmdAbbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.ImageVgaDefault = CType(resources.GetObject("cmdAbbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAbbrechen.Location = New System.Drawing.Point(228, 188)
        Me.cmdAbbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAbbrechen.Rechtsklick_möglich = False
        Me.cmdAbbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdAbbrechen.TabIndex = 31
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdAbbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'NodeTemplate1
        '
        Me.NodeTemplate1.CellTemplates.Add(Me.TextCell1)
        Me.NodeTemplate1.GradientBackColor = New Renvaren.Controls.AdvancedTree.GradientColor(System.Drawing.SystemColors.ControlLightLight, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.SystemColors.ControlLightLight, Renvaren.Controls.AdvancedTree.FillDirection.ToBottomRight)
        Me.NodeTemplate1.Name = "NodeTemplate1"
        '
        'TextCell1
        '
        Me.TextCell1.DesignName = "TextCell1"
        Me.TextCell1.Location = New System.Drawing.Point(0, 0)
        Me.TextCell1.Size = New System.Drawing.Size(-1, 16)
        '
        'NodeTemplate2
        '
        Me.NodeTemplate2.CellTemplates.Add(Me.TextCell2)
        Me.NodeTemplate2.GradientBackColor = New Renvaren.Controls.AdvancedTree.GradientColor(System.Drawing.SystemColors.ControlLightLight, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.SystemColors.ControlLightLight, Renvaren.Controls.AdvancedTree.FillDirection.ToBottomRight)
        Me.NodeTemplate2.Name = "NodeTemplate2"
        '
        'TextCell2
        '
        Me.TextCell2.DesignName = "TextCell2"
        Me.TextCell2.Location = New System.Drawing.Point(0, 0)
        Me.TextCell2.Size = New System.Drawing.Size(-1, 16)
        '
        'txtDateiname
        '
        Me.txtDateiname.BackColor = System.Drawing.Color.White
        Me.txtDateiname.Beschreibung_OnScreen_Tastatur = "Dateiname:"
        Me.txtDateiname.DecimalPlaces = 0
        Me.txtDateiname.Disto_unterstützt = False
        Me.txtDateiname.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtDateiname.ist_numerisch = False
        Me.txtDateiname.Location = New System.Drawing.Point(81, 163)
        Me.txtDateiname.Name = "txtDateiname"
        Me.txtDateiname.Size = New System.Drawing.Size(236, 19)
        Me.txtDateiname.TabIndex = 12
        '
        'Tree_Verzeichnisse
        '
        Me.Tree_Verzeichnisse.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Tree_Verzeichnisse.ImageIndex = 0
        Me.Tree_Verzeichnisse.ImageList = Me.ImageList16
        Me.Tree_Verzeichnisse.Location = New System.Drawing.Point(3, 45)
        Me.Tree_Verzeichnisse.Name = "Tree_Verzeichnisse"
        Me.Tree_Verzeichnisse.SelectedImageIndex = 2
        Me.Tree_Verzeichnisse.Size = New System.Drawing.Size(153, 112)
        Me.Tree_Verzeichnisse.TabIndex = 10
        '
        'ImageList16
        '
        Me.ImageList16.Images.Clear()
        Me.ImageList16.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList16.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Icon))
        Me.ImageList16.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Icon))
        Me.ImageList16.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Icon))
        Me.ImageList16.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Icon))
        '
        'Tree_Dateien
        '
        Me.Tree_Dateien.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Tree_Dateien.ImageIndex = 1
        Me.Tree_Dateien.ImageList = Me.ImageList16
        Me.Tree_Dateien.Location = New System.Drawing.Point(164, 45)
        Me.Tree_Dateien.Name = "Tree_Dateien"
        Me.Tree_Dateien.SelectedImageIndex = 1
        Me.Tree_Dateien.ShowLines = False
        Me.Tree_Dateien.ShowPlusMinus = False
        Me.Tree_Dateien.ShowRootLines = False
        Me.Tree_Dateien.Size = New System.Drawing.Size(153, 112)
        Me.Tree_Dateien.TabIndex = 11
        '
        'cmbFilter
        '
        Me.cmbFilter.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbFilter.Items.Add("alle Dateien (*.*)")
        Me.cmbFilter.Location = New System.Drawing.Point(81, 20)
        Me.cmbFilter.Name = "cmbFilter"
        Me.cmbFilter.Size = New System.Drawing.Size(236, 19)
        Me.cmbFilter.TabIndex = 1
        '
        'ImageList32
        '
        Me.ImageList32.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList32.Images.Clear()
        Me.ImageList32.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.ImageList32.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.ImageList32.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.ImageList32.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        Me.ImageList32.Images.Add(CType(resources.GetObject("resource9"), System.Drawing.Image))
        '
        'ctrlFileDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cmbFilter)
        Me.Controls.Add(Me.Tree_Dateien)
        Me.Controls.Add(Me.Tree_Verzeichnisse)
        Me.Controls.Add(Me.txtDateiname)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DetailView_MideVo1)
        Me.Name = "ctrlFileDialog"
        Me.Size = New System.Drawing.Size(320, 220)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView_MideVo1 As DetailView_MideVo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAbbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemDateiname As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtDateiname As MideVo_Controls.Textbox_MideVo
    Friend WithEvents NodeTemplate1 As Renvaren.Controls.AdvancedTree.NodeTemplate
    Friend WithEvents NodeTemplate2 As Renvaren.Controls.AdvancedTree.NodeTemplate
    Private WithEvents TextCell1 As Renvaren.Controls.AdvancedTree.TextCell
    Private WithEvents TextCell2 As Renvaren.Controls.AdvancedTree.TextCell
    Friend WithEvents Tree_Verzeichnisse As System.Windows.Forms.TreeView
    Friend WithEvents Tree_Dateien As System.Windows.Forms.TreeView
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents Item3 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemFilter As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbFilter As System.Windows.Forms.ComboBox
    Friend WithEvents ImageList32 As System.Windows.Forms.ImageList

End Class
