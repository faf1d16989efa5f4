<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlProgrammInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlProgrammInfo))
        Me.cmdOK = New MideVo_Controls.ImageButton_MideVo()
        Me.ImageButton_IXRITRA = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdLizenzInfo = New MideVo_Controls.ImageButton_MideVo()
        Me.ScrollBarButton2 = New Renvaren.Controls.ScrollBar.ScrollBarButton()
        Me.ScrollBarThumb_Lautstärke = New Renvaren.Controls.ScrollBar.ScrollBarThumb()
        Me.ScrollBarButton1 = New Renvaren.Controls.ScrollBar.ScrollBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.HScrollBar_Lautstärke = New Renvaren.Controls.ScrollBar.HScrollBar()
        Me.HScrollBar_Helligkeit = New Renvaren.Controls.ScrollBar.HScrollBar()
        Me.ScrollBarThumb_Helligkeit = New Renvaren.Controls.ScrollBar.ScrollBarThumb()
        Me.cmdHilfe = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdVerbindung_trennen = New MideVo_Controls.ImageButton_MideVo()
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.itmVersion = New Renvaren.Controls.DetailView.Item()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.itmSpeicher = New Renvaren.Controls.DetailView.Item()
        Me.itmIXRITRA = New Renvaren.Controls.DetailView.Item()
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageButton_IXRITRA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLizenzInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHilfe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdVerbindung_trennen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Silver
        Me.cmdOK.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundededFlate
        Me.cmdOK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdOK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdOK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdOK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdOK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdOK.ImageDefault = CType(resources.GetObject("cmdOK.ImageDefault"), System.Drawing.Image)
        Me.cmdOK.ImageVgaDefault = CType(resources.GetObject("cmdOK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(50, 164)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.PressedForeColor = System.Drawing.Color.Black
        Me.cmdOK.Rechtsklick_möglich = False
        Me.cmdOK.Size = New System.Drawing.Size(180, 24)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'ImageButton_IXRITRA
        '
        Me.ImageButton_IXRITRA.AutoTransparent = False
        Me.ImageButton_IXRITRA.BackColor = System.Drawing.Color.White
        Me.ImageButton_IXRITRA.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundededFlate
        Me.ImageButton_IXRITRA.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.Special
        Me.ImageButton_IXRITRA.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.ImageButton_IXRITRA.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.ImageButton_IXRITRA.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.ImageButton_IXRITRA.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Gainsboro, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.ImageButton_IXRITRA.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.ImageButton_IXRITRA.ImageDefault = CType(resources.GetObject("ImageButton_IXRITRA.ImageDefault"), System.Drawing.Image)
        Me.ImageButton_IXRITRA.ImageVgaDefault = CType(resources.GetObject("ImageButton_IXRITRA.ImageVgaDefault"), System.Drawing.Image)
        Me.ImageButton_IXRITRA.Location = New System.Drawing.Point(50, 3)
        Me.ImageButton_IXRITRA.Name = "ImageButton_IXRITRA"
        Me.ImageButton_IXRITRA.Rechtsklick_möglich = False
        Me.ImageButton_IXRITRA.Size = New System.Drawing.Size(180, 50)
        Me.ImageButton_IXRITRA.TabIndex = 4
        Me.ImageButton_IXRITRA.TabStop = False
        '
        'cmdLizenzInfo
        '
        Me.cmdLizenzInfo.BackColor = System.Drawing.Color.Silver
        Me.cmdLizenzInfo.BorderColor = System.Drawing.Color.Black
        Me.cmdLizenzInfo.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundededFlate
        Me.cmdLizenzInfo.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLizenzInfo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLizenzInfo.ForeColor = System.Drawing.Color.Black
        Me.cmdLizenzInfo.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdLizenzInfo.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdLizenzInfo.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdLizenzInfo.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Info
        Me.cmdLizenzInfo.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdLizenzInfo.ImageDefault = CType(resources.GetObject("cmdLizenzInfo.ImageDefault"), System.Drawing.Image)
        Me.cmdLizenzInfo.ImageVgaDefault = CType(resources.GetObject("cmdLizenzInfo.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLizenzInfo.Location = New System.Drawing.Point(50, 134)
        Me.cmdLizenzInfo.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLizenzInfo.Name = "cmdLizenzInfo"
        Me.cmdLizenzInfo.PressedForeColor = System.Drawing.Color.Black
        Me.cmdLizenzInfo.Rechtsklick_möglich = False
        Me.cmdLizenzInfo.Size = New System.Drawing.Size(180, 24)
        Me.cmdLizenzInfo.StretchImage = True
        Me.cmdLizenzInfo.TabIndex = 6
        Me.cmdLizenzInfo.Text = "Lizenzübersicht"
        Me.cmdLizenzInfo.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'ScrollBarButton2
        '
        Me.ScrollBarButton2.ArrowImage = CType(resources.GetObject("ScrollBarButton2.ArrowImage"), System.Drawing.Image)
        Me.ScrollBarButton2.ArrowImageLayout = Renvaren.Controls.ScrollBar.ScrollBarButton.ScrollBarButtonArrowImageLayout.Fit
        Me.ScrollBarButton2.ArrowImageTransparentColor = System.Drawing.Color.White
        Me.ScrollBarButton2.BorderClosed = True
        Me.ScrollBarButton2.GradientColor = New Renvaren.Controls.ScrollBar.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DarkGray, 50, 50, Renvaren.Controls.ScrollBar.FillDirection.DiagonalRight)
        '
        'ScrollBarThumb_Lautstärke
        '
        Me.ScrollBarThumb_Lautstärke.GradientColor = New Renvaren.Controls.ScrollBar.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DarkGray, 50, 50, Renvaren.Controls.ScrollBar.FillDirection.DiagonalRight)
        Me.ScrollBarThumb_Lautstärke.GripImage = CType(resources.GetObject("ScrollBarThumb_Lautstärke.GripImage"), System.Drawing.Image)
        Me.ScrollBarThumb_Lautstärke.GripImageTransparentColor = System.Drawing.Color.White
        Me.ScrollBarThumb_Lautstärke.GripStyle = Renvaren.Controls.ScrollBar.ScrollBarThumb.ScrollBarThumbGripStyle.Bitmap
        '
        'ScrollBarButton1
        '
        Me.ScrollBarButton1.ArrowImage = CType(resources.GetObject("ScrollBarButton1.ArrowImage"), System.Drawing.Image)
        Me.ScrollBarButton1.ArrowImageLayout = Renvaren.Controls.ScrollBar.ScrollBarButton.ScrollBarButtonArrowImageLayout.Fit
        Me.ScrollBarButton1.ArrowImageTransparentColor = System.Drawing.Color.White
        Me.ScrollBarButton1.BorderClosed = True
        Me.ScrollBarButton1.GradientColor = New Renvaren.Controls.ScrollBar.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DarkGray, 50, 50, Renvaren.Controls.ScrollBar.FillDirection.DiagonalRight)
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(22, 22)
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        '
        'HScrollBar_Lautstärke
        '
        Me.HScrollBar_Lautstärke.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HScrollBar_Lautstärke.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HScrollBar_Lautstärke.LargeChange = 1
        Me.HScrollBar_Lautstärke.LeftButton = Me.ScrollBarButton1
        Me.HScrollBar_Lautstärke.LeftButtonWidth = 28
        Me.HScrollBar_Lautstärke.Location = New System.Drawing.Point(50, 74)
        Me.HScrollBar_Lautstärke.Maximum = 5
        Me.HScrollBar_Lautstärke.MinimumThumbWidth = 28
        Me.HScrollBar_Lautstärke.Name = "HScrollBar_Lautstärke"
        Me.HScrollBar_Lautstärke.RightButton = Me.ScrollBarButton2
        Me.HScrollBar_Lautstärke.RightButtonWidth = 28
        Me.HScrollBar_Lautstärke.Size = New System.Drawing.Size(180, 24)
        Me.HScrollBar_Lautstärke.TabIndex = 8
        Me.HScrollBar_Lautstärke.Thumb = Me.ScrollBarThumb_Lautstärke
        '
        'HScrollBar_Helligkeit
        '
        Me.HScrollBar_Helligkeit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HScrollBar_Helligkeit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HScrollBar_Helligkeit.LeftButton = Me.ScrollBarButton1
        Me.HScrollBar_Helligkeit.LeftButtonWidth = 28
        Me.HScrollBar_Helligkeit.Location = New System.Drawing.Point(50, 104)
        Me.HScrollBar_Helligkeit.Maximum = 255
        Me.HScrollBar_Helligkeit.MinimumThumbWidth = 28
        Me.HScrollBar_Helligkeit.Name = "HScrollBar_Helligkeit"
        Me.HScrollBar_Helligkeit.RightButton = Me.ScrollBarButton2
        Me.HScrollBar_Helligkeit.RightButtonWidth = 28
        Me.HScrollBar_Helligkeit.Size = New System.Drawing.Size(180, 24)
        Me.HScrollBar_Helligkeit.SmallChange = 5
        Me.HScrollBar_Helligkeit.TabIndex = 9
        Me.HScrollBar_Helligkeit.Thumb = Me.ScrollBarThumb_Helligkeit
        '
        'ScrollBarThumb_Helligkeit
        '
        Me.ScrollBarThumb_Helligkeit.GradientColor = New Renvaren.Controls.ScrollBar.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DarkGray, 50, 50, Renvaren.Controls.ScrollBar.FillDirection.DiagonalRight)
        Me.ScrollBarThumb_Helligkeit.GripImage = CType(resources.GetObject("ScrollBarThumb_Helligkeit.GripImage"), System.Drawing.Image)
        Me.ScrollBarThumb_Helligkeit.GripImageTransparentColor = System.Drawing.Color.White
        Me.ScrollBarThumb_Helligkeit.GripStyle = Renvaren.Controls.ScrollBar.ScrollBarThumb.ScrollBarThumbGripStyle.Bitmap
        '
        'cmdHilfe
        '
        Me.cmdHilfe.BackColor = System.Drawing.Color.Silver
        Me.cmdHilfe.BorderColor = System.Drawing.Color.Black
        Me.cmdHilfe.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundededFlate
        Me.cmdHilfe.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdHilfe.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdHilfe.ForeColor = System.Drawing.Color.Black
        Me.cmdHilfe.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdHilfe.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdHilfe.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdHilfe.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdHilfe.ImageDefault = CType(resources.GetObject("cmdHilfe.ImageDefault"), System.Drawing.Image)
        Me.cmdHilfe.ImageVgaDefault = CType(resources.GetObject("cmdHilfe.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdHilfe.Location = New System.Drawing.Point(249, 3)
        Me.cmdHilfe.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdHilfe.Name = "cmdHilfe"
        Me.cmdHilfe.PressedForeColor = System.Drawing.Color.Black
        Me.cmdHilfe.Rechtsklick_möglich = False
        Me.cmdHilfe.Size = New System.Drawing.Size(28, 24)
        Me.cmdHilfe.StretchImage = True
        Me.cmdHilfe.TabIndex = 10
        Me.cmdHilfe.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdVerbindung_trennen
        '
        Me.cmdVerbindung_trennen.BackColor = System.Drawing.Color.Silver
        Me.cmdVerbindung_trennen.BorderColor = System.Drawing.Color.Black
        Me.cmdVerbindung_trennen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundededFlate
        Me.cmdVerbindung_trennen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdVerbindung_trennen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdVerbindung_trennen.ForeColor = System.Drawing.Color.Black
        Me.cmdVerbindung_trennen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdVerbindung_trennen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdVerbindung_trennen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.DiagonalRight)
        Me.cmdVerbindung_trennen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdVerbindung_trennen.ImageDefault = CType(resources.GetObject("cmdVerbindung_trennen.ImageDefault"), System.Drawing.Image)
        Me.cmdVerbindung_trennen.ImageVgaDefault = CType(resources.GetObject("cmdVerbindung_trennen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdVerbindung_trennen.Location = New System.Drawing.Point(249, 33)
        Me.cmdVerbindung_trennen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdVerbindung_trennen.Name = "cmdVerbindung_trennen"
        Me.cmdVerbindung_trennen.PressedForeColor = System.Drawing.Color.Black
        Me.cmdVerbindung_trennen.Rechtsklick_möglich = False
        Me.cmdVerbindung_trennen.Size = New System.Drawing.Size(28, 24)
        Me.cmdVerbindung_trennen.StretchImage = True
        Me.cmdVerbindung_trennen.TabIndex = 11
        Me.cmdVerbindung_trennen.Visible = False
        Me.cmdVerbindung_trennen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.DarkGray, System.Drawing.Color.WhiteSmoke, Renvaren.Controls.DetailView.FillDirection.Vertical)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.itmVersion)
        Me.DetailView1.Items.Add(Me.Item2)
        Me.DetailView1.Items.Add(Me.itmSpeicher)
        Me.DetailView1.Items.Add(Me.itmIXRITRA)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(280, 220)
        Me.DetailView1.TabIndex = 3
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 55
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.none
        Me.Item1.Name = "Item1"
        '
        'itmVersion
        '
        Me.itmVersion.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.none
        Me.itmVersion.Label = "Programmversion:"
        Me.itmVersion.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.itmVersion.LabelWidth = 155
        Me.itmVersion.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmVersion.Name = "itmVersion"
        Me.itmVersion.Text = "11.08.16.1"
        '
        'Item2
        '
        Me.Item2.Enabled = False
        Me.Item2.Height = 117
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.none
        Me.Item2.Name = "Item2"
        '
        'itmSpeicher
        '
        Me.itmSpeicher.Height = 15
        Me.itmSpeicher.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.none
        Me.itmSpeicher.Label = "virtueller Speicher:"
        Me.itmSpeicher.LabelHeight = 0
        Me.itmSpeicher.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Top
        Me.itmSpeicher.Name = "itmSpeicher"
        Me.itmSpeicher.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.itmSpeicher.Text = "virtueller Speicher: 32.0 MB frei"
        Me.itmSpeicher.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'itmIXRITRA
        '
        Me.itmIXRITRA.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.none
        Me.itmIXRITRA.LabelWidth = 0
        Me.itmIXRITRA.Name = "itmIXRITRA"
        Me.itmIXRITRA.Text = "(c) IXRITRA Vermessungssysteme GmbH 2011"
        Me.itmIXRITRA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ctrlProgrammInfo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cmdVerbindung_trennen)
        Me.Controls.Add(Me.cmdHilfe)
        Me.Controls.Add(Me.HScrollBar_Helligkeit)
        Me.Controls.Add(Me.HScrollBar_Lautstärke)
        Me.Controls.Add(Me.cmdLizenzInfo)
        Me.Controls.Add(Me.ImageButton_IXRITRA)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.DetailView1)
        Me.Name = "ctrlProgrammInfo"
        Me.Size = New System.Drawing.Size(280, 220)
        CType(Me.cmdOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageButton_IXRITRA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLizenzInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHilfe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdVerbindung_trennen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmVersion As Renvaren.Controls.DetailView.Item
    Friend WithEvents itmIXRITRA As Renvaren.Controls.DetailView.Item
    Friend WithEvents ImageButton_IXRITRA As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents cmdLizenzInfo As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ScrollBarButton2 As Renvaren.Controls.ScrollBar.ScrollBarButton
    Friend WithEvents ScrollBarButton1 As Renvaren.Controls.ScrollBar.ScrollBarButton
    Friend WithEvents ScrollBarThumb_Lautstärke As Renvaren.Controls.ScrollBar.ScrollBarThumb
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents HScrollBar_Lautstärke As Renvaren.Controls.ScrollBar.HScrollBar
    Friend WithEvents HScrollBar_Helligkeit As Renvaren.Controls.ScrollBar.HScrollBar
    Friend WithEvents ScrollBarThumb_Helligkeit As Renvaren.Controls.ScrollBar.ScrollBarThumb
    Friend WithEvents itmSpeicher As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdHilfe As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdVerbindung_trennen As MideVo_Controls.ImageButton_MideVo
End Class
