<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctrlFotos
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlFotos))
        Me.DetailView_MideVo1 = New DetailView_MideVo()
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdFotoLöschen = New MideVo_Controls.ImageButton_MideVo
        Me.Grid_Fotos = New Renvaren.Controls.SmartGrid.SmartGrid
        Me.Dateiname = New Renvaren.Controls.SmartGrid.Column
        Me.StyleTitel = New Renvaren.Controls.SmartGrid.Style
        Me.StyleText = New Renvaren.Controls.SmartGrid.Style
        Me.StyleText_Zentriert = New Renvaren.Controls.SmartGrid.Style
        Me.cmdFotoHinzu = New MideVo_Controls.ImageButton_MideVo
        Me.picFoto = New System.Windows.Forms.PictureBox
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFotoLöschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFotoHinzu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailView_MideVo1
        '
        Me.DetailView_MideVo1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView_MideVo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView_MideVo1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.DarkGray, Renvaren.Controls.DetailView.FillDirection.North_to_South)
        Me.DetailView_MideVo1.GradientColor_erzwingen = False
        Me.DetailView_MideVo1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView_MideVo1.Name = "DetailView_MideVo1"
        Me.DetailView_MideVo1.ScrollbarWidth = 0
        Me.DetailView_MideVo1.SeparatorWidth = 0
        Me.DetailView_MideVo1.Size = New System.Drawing.Size(300, 200)
        Me.DetailView_MideVo1.TabIndex = 0
        Me.DetailView_MideVo1.UseGradient = True
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Up)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Down)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Up)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(208, 168)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(89, 29)
        Me.cmdOK.TabIndex = 31
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 17)
        Me.Label1.Text = "Fotos zur Messung"
        '
        'cmdFotoLöschen
        '
        Me.cmdFotoLöschen.BackColor = System.Drawing.Color.Silver
        Me.cmdFotoLöschen.BorderColor = System.Drawing.Color.Black
        Me.cmdFotoLöschen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdFotoLöschen.Enabled = False
        Me.cmdFotoLöschen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdFotoLöschen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdFotoLöschen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Up)
        Me.cmdFotoLöschen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Down)
        Me.cmdFotoLöschen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Up)
        Me.cmdFotoLöschen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Löschen
        Me.cmdFotoLöschen.ImageDefault = CType(resources.GetObject("cmdFotoLöschen.ImageDefault"), System.Drawing.Image)
        Me.cmdFotoLöschen.ImageVgaDefault = CType(resources.GetObject("cmdFotoLöschen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdFotoLöschen.Location = New System.Drawing.Point(80, 138)
        Me.cmdFotoLöschen.MaxStretchImageSize = New System.Drawing.Size(20, 20)
        Me.cmdFotoLöschen.Name = "cmdFotoLöschen"
        Me.cmdFotoLöschen.Rechtsklick_möglich = False
        Me.cmdFotoLöschen.Size = New System.Drawing.Size(65, 29)
        Me.cmdFotoLöschen.StretchImage = True
        Me.cmdFotoLöschen.TabIndex = 104
        Me.cmdFotoLöschen.TabStop = False
        Me.cmdFotoLöschen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Grid_Fotos
        '
        Me.Grid_Fotos.BackgroundColor = System.Drawing.Color.White
        Me.Grid_Fotos.ColumnHeadersVisible = False
        Me.Grid_Fotos.Columns.Add(Me.Dateiname)
        Me.Grid_Fotos.FullRowSelect = True
        Me.Grid_Fotos.HeaderVistaStyle = True
        Me.Grid_Fotos.Location = New System.Drawing.Point(5, 20)
        Me.Grid_Fotos.Name = "Grid_Fotos"
        Me.Grid_Fotos.RowHeight = 20
        Me.Grid_Fotos.Rows.Add(New Renvaren.Controls.SmartGrid.Row(20, New String() {"Foto_123.jpg"}))
        Me.Grid_Fotos.SelectionVistaStyle = True
        Me.Grid_Fotos.Size = New System.Drawing.Size(140, 112)
        Me.Grid_Fotos.Styles.Add(Me.StyleTitel)
        Me.Grid_Fotos.Styles.Add(Me.StyleText)
        Me.Grid_Fotos.Styles.Add(Me.StyleText_Zentriert)
        Me.Grid_Fotos.TabIndex = 102
        Me.Grid_Fotos.TabStop = False
        Me.Grid_Fotos.TouchScrolling = True
        '
        'Dateiname
        '
        Me.Dateiname.AlternatingStyle = "StyleText"
        Me.Dateiname.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.DisplayedCells
        Me.Dateiname.HeaderStyle = "StyleTitel"
        Me.Dateiname.HeaderText = "Dateiname"
        Me.Dateiname.MinimumWidth = 45
        Me.Dateiname.Name = "Dateiname"
        Me.Dateiname.SelectionStyle = "StyleText"
        Me.Dateiname.Style = "StyleText"
        Me.Dateiname.Width = 138
        '
        'StyleTitel
        '
        Me.StyleTitel.AutoTransparent = True
        Me.StyleTitel.DisabledColor = System.Drawing.Color.Silver
        Me.StyleTitel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.StyleTitel.Name = "StyleTitel"
        Me.StyleTitel.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'StyleText
        '
        Me.StyleText.AutoTransparent = True
        Me.StyleText.DisabledColor = System.Drawing.Color.Silver
        Me.StyleText.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular)
        Me.StyleText.Name = "StyleText"
        Me.StyleText.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.BottomLeft
        '
        'StyleText_Zentriert
        '
        Me.StyleText_Zentriert.AutoTransparent = True
        Me.StyleText_Zentriert.DisabledColor = System.Drawing.Color.Silver
        Me.StyleText_Zentriert.ImagePosition = Renvaren.Controls.SmartGrid.ImagePosition.Hide
        Me.StyleText_Zentriert.Name = "StyleText_Zentriert"
        Me.StyleText_Zentriert.TextAlignment = Renvaren.Controls.SmartGrid.Alignment.MiddleLeft
        '
        'cmdFotoHinzu
        '
        Me.cmdFotoHinzu.BackColor = System.Drawing.Color.Silver
        Me.cmdFotoHinzu.BorderColor = System.Drawing.Color.Black
        Me.cmdFotoHinzu.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdFotoHinzu.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdFotoHinzu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdFotoHinzu.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Up)
        Me.cmdFotoHinzu.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Down)
        Me.cmdFotoHinzu.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Up)
        Me.cmdFotoHinzu.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Hinzufügen
        Me.cmdFotoHinzu.ImageDefault = CType(resources.GetObject("cmdFotoHinzu.ImageDefault"), System.Drawing.Image)
        Me.cmdFotoHinzu.ImageVgaDefault = CType(resources.GetObject("cmdFotoHinzu.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdFotoHinzu.Location = New System.Drawing.Point(5, 138)
        Me.cmdFotoHinzu.MaxStretchImageSize = New System.Drawing.Size(20, 20)
        Me.cmdFotoHinzu.Name = "cmdFotoHinzu"
        Me.cmdFotoHinzu.Rechtsklick_möglich = False
        Me.cmdFotoHinzu.Size = New System.Drawing.Size(65, 29)
        Me.cmdFotoHinzu.StretchImage = True
        Me.cmdFotoHinzu.TabIndex = 103
        Me.cmdFotoHinzu.TabStop = False
        Me.cmdFotoHinzu.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'picFoto
        '
        Me.picFoto.BackColor = System.Drawing.Color.White
        Me.picFoto.Location = New System.Drawing.Point(151, 20)
        Me.picFoto.Name = "picFoto"
        Me.picFoto.Size = New System.Drawing.Size(146, 112)
        Me.picFoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'ctrlFotos
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.picFoto)
        Me.Controls.Add(Me.cmdFotoLöschen)
        Me.Controls.Add(Me.Grid_Fotos)
        Me.Controls.Add(Me.cmdFotoHinzu)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.DetailView_MideVo1)
        Me.Name = "ctrlFotos"
        Me.Size = New System.Drawing.Size(300, 200)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFotoLöschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFotoHinzu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailView_MideVo1 As DetailView_MideVo
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdFotoLöschen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Grid_Fotos As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents Dateiname As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents StyleTitel As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents StyleText As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents StyleText_Zentriert As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents cmdFotoHinzu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents picFoto As System.Windows.Forms.PictureBox
End Class
