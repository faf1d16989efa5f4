<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlMenü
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlMenü))
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.cmdTitel = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdBlättern_Rechts = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdBlättern_links = New MideVo_Controls.ImageButton_MideVo()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.ImageList_VGA = New System.Windows.Forms.ImageList()
        Me.AdvancedList1 = New MideVo_Controls.AdvancedList_MideVo()
        Me.VScrollBar1 = New Renvaren.Controls.ScrollBar.VScrollBar()
        Me.ScrollBarTrack1 = New Renvaren.Controls.ScrollBar.ScrollBarTrack()
        Me.ScrollBarThumb1 = New Renvaren.Controls.ScrollBar.ScrollBarThumb()
        Me.RowTemplate1 = New Renvaren.Controls.AdvancedList.RowTemplate()
        Me.TextCell1 = New Renvaren.Controls.AdvancedList.TextCell()
        Me.RowTemplate2 = New Renvaren.Controls.AdvancedList.RowTemplate()
        Me.TextCell2 = New Renvaren.Controls.AdvancedList.TextCell()
        CType(Me.cmdTitel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdBlättern_Rechts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdBlättern_links, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AdvancedList1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = False
        '
        'cmdTitel
        '
        Me.cmdTitel.BackColor = System.Drawing.Color.Black
        Me.cmdTitel.BorderColor = System.Drawing.Color.Black
        Me.cmdTitel.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.Basic
        Me.cmdTitel.FocusedBorderColor = System.Drawing.Color.Transparent
        Me.cmdTitel.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdTitel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cmdTitel.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdTitel.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdTitel.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Silver, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.WhiteSmoke, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdTitel.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdTitel.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.RightCenter
        Me.cmdTitel.Location = New System.Drawing.Point(22, 0)
        Me.cmdTitel.Name = "cmdTitel"
        Me.cmdTitel.PressedBackColor = System.Drawing.Color.Black
        Me.cmdTitel.PressedBorderColor = System.Drawing.Color.Black
        Me.cmdTitel.PressedForeColor = System.Drawing.Color.WhiteSmoke
        Me.cmdTitel.Rechtsklick_möglich = False
        Me.cmdTitel.Size = New System.Drawing.Size(134, 20)
        Me.cmdTitel.TabIndex = 2
        Me.cmdTitel.TabStop = False
        Me.cmdTitel.Tag = ""
        Me.cmdTitel.Text = "Test"
        Me.cmdTitel.VistaButtonInflate = New System.Drawing.Size(1, 1)
        '
        'cmdBlättern_Rechts
        '
        Me.cmdBlättern_Rechts.BackColor = System.Drawing.Color.Black
        Me.cmdBlättern_Rechts.BorderColor = System.Drawing.Color.Black
        Me.cmdBlättern_Rechts.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.Basic
        Me.cmdBlättern_Rechts.FocusedBorderColor = System.Drawing.Color.Transparent
        Me.cmdBlättern_Rechts.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.cmdBlättern_Rechts.ForeColor = System.Drawing.Color.RoyalBlue
        Me.cmdBlättern_Rechts.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdBlättern_Rechts.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdBlättern_Rechts.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Weiter
        Me.cmdBlättern_Rechts.ImageDefault = CType(resources.GetObject("cmdBlättern_Rechts.ImageDefault"), System.Drawing.Image)
        Me.cmdBlättern_Rechts.ImageVgaDefault = CType(resources.GetObject("cmdBlättern_Rechts.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdBlättern_Rechts.Location = New System.Drawing.Point(154, 0)
        Me.cmdBlättern_Rechts.Name = "cmdBlättern_Rechts"
        Me.cmdBlättern_Rechts.PressedBackColor = System.Drawing.Color.DarkOrange
        Me.cmdBlättern_Rechts.PressedForeColor = System.Drawing.Color.DarkRed
        Me.cmdBlättern_Rechts.Rechtsklick_möglich = False
        Me.cmdBlättern_Rechts.Size = New System.Drawing.Size(22, 20)
        Me.cmdBlättern_Rechts.TabIndex = 3
        Me.cmdBlättern_Rechts.TabStop = False
        Me.cmdBlättern_Rechts.Tag = ""
        Me.cmdBlättern_Rechts.VistaButtonInflate = New System.Drawing.Size(1, 1)
        '
        'cmdBlättern_links
        '
        Me.cmdBlättern_links.BackColor = System.Drawing.Color.Black
        Me.cmdBlättern_links.BorderColor = System.Drawing.Color.Black
        Me.cmdBlättern_links.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.Basic
        Me.cmdBlättern_links.FocusedBorderColor = System.Drawing.Color.Transparent
        Me.cmdBlättern_links.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.cmdBlättern_links.ForeColor = System.Drawing.Color.RoyalBlue
        Me.cmdBlättern_links.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdBlättern_links.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdBlättern_links.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Zurück
        Me.cmdBlättern_links.ImageDefault = CType(resources.GetObject("cmdBlättern_links.ImageDefault"), System.Drawing.Image)
        Me.cmdBlättern_links.ImageVgaDefault = CType(resources.GetObject("cmdBlättern_links.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdBlättern_links.Location = New System.Drawing.Point(0, 0)
        Me.cmdBlättern_links.MaxStretchImageSize = New System.Drawing.Size(16, 16)
        Me.cmdBlättern_links.Name = "cmdBlättern_links"
        Me.cmdBlättern_links.PressedBackColor = System.Drawing.Color.DarkOrange
        Me.cmdBlättern_links.PressedForeColor = System.Drawing.Color.DarkRed
        Me.cmdBlättern_links.Rechtsklick_möglich = False
        Me.cmdBlättern_links.Size = New System.Drawing.Size(22, 20)
        Me.cmdBlättern_links.TabIndex = 4
        Me.cmdBlättern_links.TabStop = False
        Me.cmdBlättern_links.Tag = ""
        Me.cmdBlättern_links.VistaButtonInflate = New System.Drawing.Size(1, 1)
        '
        'ImageList1
        '
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        '
        'ImageList_VGA
        '
        Me.ImageList_VGA.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList_VGA.Images.Clear()
        Me.ImageList_VGA.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList_VGA.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        '
        'AdvancedList1
        '
        Me.AdvancedList1.Controls.Add(Me.VScrollBar1)
        Me.AdvancedList1.DataRows.Clear()
        Me.AdvancedList1.GridColor = System.Drawing.Color.Black
        Me.AdvancedList1.GridLines = False
        Me.AdvancedList1.Location = New System.Drawing.Point(0, 20)
        Me.AdvancedList1.Name = "AdvancedList1"
        Me.AdvancedList1.ScrollBar = Me.VScrollBar1
        Me.AdvancedList1.ScrollbarWidth = 11
        Me.AdvancedList1.SelectedTemplateIndex = 1
        Me.AdvancedList1.Size = New System.Drawing.Size(176, 54)
        Me.AdvancedList1.TabIndex = 5
        Me.AdvancedList1.Templates.Add(Me.RowTemplate1)
        Me.AdvancedList1.Templates.Add(Me.RowTemplate2)
        Me.AdvancedList1.TouchScrolling = True
        '
        'VScrollBar1
        '
        Me.VScrollBar1.ArrowButtonsLayout = Renvaren.Controls.ScrollBar.ScrollBarArrowButtonsLayout.Frame
        Me.VScrollBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.VScrollBar1.DownButtonHeight = 0
        Me.VScrollBar1.ExtensionVisible = False
        Me.VScrollBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.VScrollBar1.HighTrack = Me.ScrollBarTrack1
        Me.VScrollBar1.LargeChange = 1
        Me.VScrollBar1.Location = New System.Drawing.Point(163, 0)
        Me.VScrollBar1.LowTrack = Me.ScrollBarTrack1
        Me.VScrollBar1.Maximum = 0
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(13, 54)
        Me.VScrollBar1.TabIndex = 0
        Me.VScrollBar1.TabStop = False
        Me.VScrollBar1.Thumb = Me.ScrollBarThumb1
        Me.VScrollBar1.UpButtonHeight = 0
        '
        'ScrollBarTrack1
        '
        Me.ScrollBarTrack1.BorderColor = System.Drawing.Color.Black
        Me.ScrollBarTrack1.BorderStyle = Renvaren.Controls.ScrollBar.ScrollBarBorderStyle.Basic
        Me.ScrollBarTrack1.GradientColor = New Renvaren.Controls.ScrollBar.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Silver, 50, 50, Renvaren.Controls.ScrollBar.FillDirection.Vertical)
        '
        'ScrollBarThumb1
        '
        Me.ScrollBarThumb1.BorderStyle = Renvaren.Controls.ScrollBar.ScrollBarBorderStyle.[Raised]
        Me.ScrollBarThumb1.GradientColor = New Renvaren.Controls.ScrollBar.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.ScrollBar.FillDirection.Vertical)
        Me.ScrollBarThumb1.GripColor = System.Drawing.Color.Black
        '
        'RowTemplate1
        '
        Me.RowTemplate1.BackColor = System.Drawing.Color.Black
        Me.RowTemplate1.CellTemplates.Add(Me.TextCell1)
        Me.RowTemplate1.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.White, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.WhiteSmoke, Renvaren.Controls.AdvancedList.FillDirection.Horizontal)
        Me.RowTemplate1.Height = 17
        Me.RowTemplate1.Name = "RowTemplate1"
        '
        'TextCell1
        '
        Me.TextCell1.Alignment = Renvaren.Controls.AdvancedList.Alignment.[Default]
        Me.TextCell1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextCell1.Border = Renvaren.Controls.AdvancedList.BorderType.Raised
        Me.TextCell1.DesignName = "TextCell1"
        Me.TextCell1.Location = New System.Drawing.Point(0, 0)
        Me.TextCell1.Size = New System.Drawing.Size(-1, 17)
        Me.TextCell1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'RowTemplate2
        '
        Me.RowTemplate2.BackColor = System.Drawing.Color.Black
        Me.RowTemplate2.CellTemplates.Add(Me.TextCell2)
        Me.RowTemplate2.ForeColor = System.Drawing.Color.White
        Me.RowTemplate2.GradientBackColor = New Renvaren.Controls.AdvancedList.GradientColor(System.Drawing.Color.Blue, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.MidnightBlue, Renvaren.Controls.AdvancedList.FillDirection.Horizontal)
        Me.RowTemplate2.Height = 17
        Me.RowTemplate2.Name = "RowTemplate2"
        '
        'TextCell2
        '
        Me.TextCell2.Alignment = Renvaren.Controls.AdvancedList.Alignment.[Default]
        Me.TextCell2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextCell2.Border = Renvaren.Controls.AdvancedList.BorderType.InActive
        Me.TextCell2.DesignName = "TextCell2"
        Me.TextCell2.Location = New System.Drawing.Point(0, 0)
        Me.TextCell2.Size = New System.Drawing.Size(-1, 17)
        Me.TextCell2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'ctrlMenü
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.AdvancedList1)
        Me.Controls.Add(Me.cmdBlättern_links)
        Me.Controls.Add(Me.cmdBlättern_Rechts)
        Me.Controls.Add(Me.cmdTitel)
        Me.Name = "ctrlMenü"
        Me.Size = New System.Drawing.Size(176, 48)
        CType(Me.cmdTitel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdBlättern_Rechts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdBlättern_links, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AdvancedList1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdTitel As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdBlättern_Rechts As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdBlättern_links As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList_VGA As System.Windows.Forms.ImageList
    Friend WithEvents AdvancedList1 As MideVo_Controls.AdvancedList_MideVo
    Friend WithEvents RowTemplate1 As Renvaren.Controls.AdvancedList.RowTemplate
    Friend WithEvents TextCell1 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents RowTemplate2 As Renvaren.Controls.AdvancedList.RowTemplate
    Friend WithEvents TextCell2 As Renvaren.Controls.AdvancedList.TextCell
    Friend WithEvents VScrollBar1 As Renvaren.Controls.ScrollBar.VScrollBar
    Friend WithEvents ScrollBarTrack1 As Renvaren.Controls.ScrollBar.ScrollBarTrack
    Friend WithEvents ScrollBarThumb1 As Renvaren.Controls.ScrollBar.ScrollBarThumb

End Class
