Partial Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist nur über den Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPolarpunktberechnung))

        Me.cmdAGBogenfunktion.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAGBogenfunktion.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAGBogenfunktion.Location = New System.Drawing.Point(79, 154)
        Me.cmdAGBogenfunktion.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAGBogenfunktion.Name = "cmdAGBogenfunktion"
        Me.cmdAGBogenfunktion.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAGBogenfunktion.Rechtsklick_möglich = False
        Me.cmdAGBogenfunktion.Size = New System.Drawing.Size(36, 24)
        Me.cmdAGBogenfunktion.StretchImage = True
        Me.cmdAGBogenfunktion.TabIndex = 125
        Me.cmdAGBogenfunktion.Visible = False
        Me.cmdAGBogenfunktion.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAGLinienfunktion
        '
        Me.cmdAGLinienfunktion.BackColor = System.Drawing.Color.Silver
        Me.cmdAGLinienfunktion.BorderColor = System.Drawing.Color.Black
        Me.cmdAGLinienfunktion.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdAGLinienfunktion.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAGLinienfunktion.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAGLinienfunktion.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAGLinienfunktion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAGLinienfunktion.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAGLinienfunktion.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdAGLinienfunktion.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAGLinienfunktion.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAGLinienfunktion.Location = New System.Drawing.Point(37, 154)
        Me.cmdAGLinienfunktion.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAGLinienfunktion.Name = "cmdAGLinienfunktion"
        Me.cmdAGLinienfunktion.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAGLinienfunktion.Rechtsklick_möglich = False
        Me.cmdAGLinienfunktion.Size = New System.Drawing.Size(36, 24)
        Me.cmdAGLinienfunktion.StretchImage = True
        Me.cmdAGLinienfunktion.TabIndex = 124
        Me.cmdAGLinienfunktion.Visible = False
        Me.cmdAGLinienfunktion.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAGLinienarten
        '
        Me.cmdAGLinienarten.BackColor = System.Drawing.Color.Silver
        Me.cmdAGLinienarten.BorderColor = System.Drawing.Color.Black
        Me.cmdAGLinienarten.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdAGLinienarten.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAGLinienarten.Enabled = False
        Me.cmdAGLinienarten.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAGLinienarten.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAGLinienarten.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAGLinienarten.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAGLinienarten.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdAGLinienarten.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAGLinienarten.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAGLinienarten.Location = New System.Drawing.Point(121, 154)
        Me.cmdAGLinienarten.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAGLinienarten.Name = "cmdAGLinienarten"
        Me.cmdAGLinienarten.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAGLinienarten.Rechtsklick_möglich = False
        Me.cmdAGLinienarten.Size = New System.Drawing.Size(120, 24)
        Me.cmdAGLinienarten.StretchImage = True
        Me.cmdAGLinienarten.TabIndex = 123
        Me.cmdAGLinienarten.Visible = False
        Me.cmdAGLinienarten.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAGDialog
        '
        Me.cmdAGDialog.BackColor = System.Drawing.Color.Silver
        Me.cmdAGDialog.BorderColor = System.Drawing.Color.Black
        Me.cmdAGDialog.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdAGDialog.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAGDialog.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAGDialog.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAGDialog.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAGDialog.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAGDialog.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdAGDialog.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdAGDialog.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Bearbeiten
        Me.cmdAGDialog.ImageDefault = CType(resources.GetObject("cmdAGDialog.ImageDefault"), System.Drawing.Image)
        Me.cmdAGDialog.ImageVgaDefault = CType(resources.GetObject("cmdAGDialog.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAGDialog.Location = New System.Drawing.Point(247, 154)
        Me.cmdAGDialog.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAGDialog.Name = "cmdAGDialog"
        Me.cmdAGDialog.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAGDialog.Rechtsklick_möglich = False
        Me.cmdAGDialog.Size = New System.Drawing.Size(24, 24)
        Me.cmdAGDialog.StretchImage = True
        Me.cmdAGDialog.TabIndex = 126
        Me.cmdAGDialog.Visible = False
        Me.cmdAGDialog.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdFoto
        '
        Me.cmdFoto.BackColor = System.Drawing.Color.Silver
        Me.cmdFoto.BorderColor = System.Drawing.Color.Black
        Me.cmdFoto.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdFoto.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdFoto.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdFoto.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdFoto.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdFoto.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdFoto.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdFoto.ImageDefault = CType(resources.GetObject("cmdFoto.ImageDefault"), System.Drawing.Image)
        Me.cmdFoto.ImageVgaDefault = CType(resources.GetObject("cmdFoto.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdFoto.Location = New System.Drawing.Point(301, 184)
        Me.cmdFoto.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdFoto.Name = "cmdFoto"
        Me.cmdFoto.Rechtsklick_möglich = True
        Me.cmdFoto.Size = New System.Drawing.Size(36, 24)
        Me.cmdFoto.StretchImage = True
        Me.cmdFoto.TabIndex = 128
        Me.cmdFoto.Visible = False
        Me.cmdFoto.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'pnlGeradeWinkelMessung
        '
        Me.pnlGeradeWinkelMessung.Controls.Add(Me.TouchRadioButton_P)
        Me.pnlGeradeWinkelMessung.Controls.Add(Me.TouchRadioButton_HP2)
        Me.pnlGeradeWinkelMessung.Controls.Add(Me.TouchRadioButton_HP1)
        Me.pnlGeradeWinkelMessung.Controls.Add(Me.cmdGW_Messung_I)
        Me.pnlGeradeWinkelMessung.Controls.Add(Me.cmdGW_Messung_W)
        Me.pnlGeradeWinkelMessung.Controls.Add(Me.cmdGW_Messung_O)
        Me.pnlGeradeWinkelMessung.Controls.Add(Me.cmdGW_Abbrechen)
        Me.pnlGeradeWinkelMessung.Controls.Add(Me.cmdGW_OK)
        Me.pnlGeradeWinkelMessung.Controls.Add(Me.DetailView3)
        Me.pnlGeradeWinkelMessung.Location = New System.Drawing.Point(37, 5)
        Me.pnlGeradeWinkelMessung.Name = "pnlGeradeWinkelMessung"
        Me.pnlGeradeWinkelMessung.Size = New System.Drawing.Size(240, 230)
        Me.pnlGeradeWinkelMessung.Visible = False
        '
        'TouchRadioButton_P
        '
        Me.TouchRadioButton_P.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.TouchRadioButton_P.CheckBoxSize = New System.Drawing.Size(14, 14)
        Me.TouchRadioButton_P.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.TouchRadioButton_P.Location = New System.Drawing.Point(4, 96)
        Me.TouchRadioButton_P.Name = "TouchRadioButton_P"
        Me.TouchRadioButton_P.Size = New System.Drawing.Size(44, 16)
        Me.TouchRadioButton_P.TabIndex = 77
        Me.TouchRadioButton_P.TabStop = False
        Me.TouchRadioButton_P.Text = "P:"
        '
        'TouchRadioButton_HP2
        '
        Me.TouchRadioButton_HP2.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.TouchRadioButton_HP2.CheckBoxSize = New System.Drawing.Size(14, 14)
        Me.TouchRadioButton_HP2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.TouchRadioButton_HP2.Location = New System.Drawing.Point(4, 72)
        Me.TouchRadioButton_HP2.Name = "TouchRadioButton_HP2"
        Me.TouchRadioButton_HP2.Size = New System.Drawing.Size(55, 16)
        Me.TouchRadioButton_HP2.TabIndex = 76
        Me.TouchRadioButton_HP2.TabStop = False
        Me.TouchRadioButton_HP2.Text = "HP2:"
        '
        'TouchRadioButton_HP1
        '
        Me.TouchRadioButton_HP1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TouchRadioButton_HP1.CheckBoxSize = New System.Drawing.Size(14, 14)
        Me.TouchRadioButton_HP1.Checked = True
        Me.TouchRadioButton_HP1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TouchRadioButton_HP1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.TouchRadioButton_HP1.Location = New System.Drawing.Point(4, 48)
        Me.TouchRadioButton_HP1.Name = "TouchRadioButton_HP1"
        Me.TouchRadioButton_HP1.Size = New System.Drawing.Size(55, 16)
        Me.TouchRadioButton_HP1.TabIndex = 75
        Me.TouchRadioButton_HP1.TabStop = False
        Me.TouchRadioButton_HP1.Text = "HP1:"
        '
        'cmdGW_Messung_I
        '
        Me.cmdGW_Messung_I.BackColor = System.Drawing.Color.Silver
        Me.cmdGW_Messung_I.BorderColor = System.Drawing.Color.Black
        Me.cmdGW_Messung_I.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdGW_Messung_I.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdGW_Messung_I.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdGW_Messung_I.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGW_Messung_I.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdGW_Messung_I.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGW_Messung_I.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdGW_Messung_I.ImageDefault = CType(resources.GetObject("cmdGW_Messung_I.ImageDefault"), System.Drawing.Image)
        Me.cmdGW_Messung_I.ImageVgaDefault = CType(resources.GetObject("cmdGW_Messung_I.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdGW_Messung_I.Location = New System.Drawing.Point(156, 118)
        Me.cmdGW_Messung_I.Name = "cmdGW_Messung_I"
        Me.cmdGW_Messung_I.Rechtsklick_möglich = False
        Me.cmdGW_Messung_I.Size = New System.Drawing.Size(36, 36)
        Me.cmdGW_Messung_I.TabIndex = 66
        Me.cmdGW_Messung_I.TabStop = False
        Me.cmdGW_Messung_I.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdGW_Messung_W
        '
        Me.cmdGW_Messung_W.BackColor = System.Drawing.Color.Silver
        Me.cmdGW_Messung_W.BorderColor = System.Drawing.Color.Black
        Me.cmdGW_Messung_W.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdGW_Messung_W.Enabled = False
        Me.cmdGW_Messung_W.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdGW_Messung_W.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdGW_Messung_W.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGW_Messung_W.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdGW_Messung_W.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGW_Messung_W.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdGW_Messung_W.ImageDefault = CType(resources.GetObject("cmdGW_Messung_W.ImageDefault"), System.Drawing.Image)
        Me.cmdGW_Messung_W.ImageVgaDefault = CType(resources.GetObject("cmdGW_Messung_W.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdGW_Messung_W.Location = New System.Drawing.Point(198, 118)
        Me.cmdGW_Messung_W.Name = "cmdGW_Messung_W"
        Me.cmdGW_Messung_W.Rechtsklick_möglich = False
        Me.cmdGW_Messung_W.Size = New System.Drawing.Size(36, 36)
        Me.cmdGW_Messung_W.TabIndex = 65
        Me.cmdGW_Messung_W.TabStop = False
        Me.cmdGW_Messung_W.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdGW_Messung_O
        '
        Me.cmdGW_Messung_O.BackColor = System.Drawing.Color.Silver
        Me.cmdGW_Messung_O.BorderColor = System.Drawing.Color.Black
        Me.cmdGW_Messung_O.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdGW_Messung_O.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdGW_Messung_O.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdGW_Messung_O.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGW_Messung_O.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdGW_Messung_O.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGW_Messung_O.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdGW_Messung_O.ImageDefault = CType(resources.GetObject("cmdGW_Messung_O.ImageDefault"), System.Drawing.Image)
        Me.cmdGW_Messung_O.ImageVgaDefault = CType(resources.GetObject("cmdGW_Messung_O.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdGW_Messung_O.Location = New System.Drawing.Point(114, 118)
        Me.cmdGW_Messung_O.Name = "cmdGW_Messung_O"
        Me.cmdGW_Messung_O.Rechtsklick_möglich = False
        Me.cmdGW_Messung_O.Size = New System.Drawing.Size(36, 36)
        Me.cmdGW_Messung_O.TabIndex = 64
        Me.cmdGW_Messung_O.TabStop = False
        Me.cmdGW_Messung_O.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdGW_Abbrechen
        '
        Me.cmdGW_Abbrechen.BackColor = System.Drawing.Color.Silver
        Me.cmdGW_Abbrechen.BorderColor = System.Drawing.Color.Black
        Me.cmdGW_Abbrechen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdGW_Abbrechen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdGW_Abbrechen.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdGW_Abbrechen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGW_Abbrechen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdGW_Abbrechen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGW_Abbrechen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Schließen
        Me.cmdGW_Abbrechen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdGW_Abbrechen.ImageDefault = CType(resources.GetObject("cmdGW_Abbrechen.ImageDefault"), System.Drawing.Image)
        Me.cmdGW_Abbrechen.ImageVgaDefault = CType(resources.GetObject("cmdGW_Abbrechen.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdGW_Abbrechen.Location = New System.Drawing.Point(145, 196)
        Me.cmdGW_Abbrechen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdGW_Abbrechen.Name = "cmdGW_Abbrechen"
        Me.cmdGW_Abbrechen.Rechtsklick_möglich = False
        Me.cmdGW_Abbrechen.Size = New System.Drawing.Size(89, 29)
        Me.cmdGW_Abbrechen.TabIndex = 63
        Me.cmdGW_Abbrechen.Text = "Abbrechen"
        Me.cmdGW_Abbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdGW_Abbrechen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdGW_OK
        '
        Me.cmdGW_OK.BackColor = System.Drawing.Color.Silver
        Me.cmdGW_OK.BorderColor = System.Drawing.Color.Black
        Me.cmdGW_OK.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdGW_OK.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdGW_OK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdGW_OK.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGW_OK.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdGW_OK.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdGW_OK.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Haken
        Me.cmdGW_OK.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdGW_OK.ImageDefault = CType(resources.GetObject("cmdGW_OK.ImageDefault"), System.Drawing.Image)
        Me.cmdGW_OK.ImageVgaDefault = CType(resources.GetObject("cmdGW_OK.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdGW_OK.Location = New System.Drawing.Point(50, 196)
        Me.cmdGW_OK.Name = "cmdGW_OK"
        Me.cmdGW_OK.Rechtsklick_möglich = False
        Me.cmdGW_OK.Size = New System.Drawing.Size(89, 29)
        Me.cmdGW_OK.TabIndex = 62
        Me.cmdGW_OK.Text = "OK"
        Me.cmdGW_OK.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'DetailView3
        '
        Me.DetailView3.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView3.BackColor = System.Drawing.SystemColors.Window
        Me.DetailView3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView3.EnableDesignTimeCustomItems = True
        Me.DetailView3.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer)), System.Drawing.Color.White, Renvaren.Controls.DetailView.FillDirection.Vertical)
        Me.DetailView3.GradientColor_erzwingen = False
        Me.DetailView3.Items.Add(Me.HeaderGW)
        Me.DetailView3.Items.Add(Me.Item59)
        Me.DetailView3.Items.Add(Me.Header_HP1_Messwerte)
        Me.DetailView3.Items.Add(Me.Item61)
        Me.DetailView3.Items.Add(Me.Header_HP2_Messwerte)
        Me.DetailView3.Items.Add(Me.Item62)
        Me.DetailView3.Items.Add(Me.Header_P_Messwerte)
        Me.DetailView3.Items.Add(Me.Item63)
        Me.DetailView3.Items.Add(Me.Header_GW_Messen)
        Me.DetailView3.Items.Add(Me.Item64)
        Me.DetailView3.Items.Add(Me.Header_P_gerechnet)
        Me.DetailView3.Items.Add(Me.Item65)
        Me.DetailView3.Items.Add(Me.Header_P_Abstand)
        Me.DetailView3.Items.Add(Me.Header_GW_Länge)
        Me.DetailView3.Items.Add(Me.ItemPicture_MideVo1)
        Me.DetailView3.Items.Add(Me.ItemPageBreak_GWS_P_Messen)
        Me.DetailView3.Items.Add(Me.HeaderGW2)
        Me.DetailView3.Items.Add(Me.Item66)
        Me.DetailView3.Items.Add(Me.Header_HP1_Messwerte2)
        Me.DetailView3.Items.Add(Me.Item67)
        Me.DetailView3.Items.Add(Me.Header_HP2_Messwerte2)
        Me.DetailView3.Items.Add(Me.Item69)
        Me.DetailView3.Items.Add(Me.cmbAbstand_P_HP1HP2)
        Me.DetailView3.Items.Add(Me.txtAbstand_P_HP1HP2)
        Me.DetailView3.Items.Add(Me.Item70)
        Me.DetailView3.Items.Add(Me.Header_GW_Messen2)
        Me.DetailView3.Items.Add(Me.Item71)
        Me.DetailView3.Items.Add(Me.Header_P_gerechnet2)
        Me.DetailView3.Items.Add(Me.Item72)
        Me.DetailView3.Items.Add(Me.Header_P_Abstand2)
        Me.DetailView3.Items.Add(Me.ItemPicture_MideVo2)
        Me.DetailView3.Items.Add(Me.ItemPageBreak_GWS_P_Abstand)
        Me.DetailView3.Location = New System.Drawing.Point(0, 0)
        Me.DetailView3.Name = "DetailView3"
        Me.DetailView3.PagesLocation = Renvaren.Controls.DetailView.RenvarenPagesLocation.Bottom
        Me.DetailView3.PagingStyle = Renvaren.Controls.DetailView.RenvarenPageStyle.Tabs
        Me.DetailView3.ScrollbarWidth = 0
        Me.DetailView3.Size = New System.Drawing.Size(240, 230)
        Me.DetailView3.TabIndex = 0
        Me.DetailView3.UseGradient = True
        '
        'HeaderGW
        '
        Me.HeaderGW.Height = 0
        Me.HeaderGW.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderGW.Label = "Geraden-/Winkelschnitt"
        Me.HeaderGW.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderGW.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderGW.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderGW.Name = "HeaderGW"
        Me.HeaderGW.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item59
        '
        Me.Item59.Enabled = False
        Me.Item59.Height = 8
        Me.Item59.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item59.Name = "Item59"
        '
        'Header_HP1_Messwerte
        '
        Me.Header_HP1_Messwerte.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_HP1_Messwerte.LabelWidth = 48
        Me.Header_HP1_Messwerte.Name = "Header_HP1_Messwerte"
        Me.Header_HP1_Messwerte.Text = "S: 123,456 / R: 123,4567 / Z: 123,4567"
        Me.Header_HP1_Messwerte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_HP1_Messwerte.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'Item61
        '
        Me.Item61.Enabled = False
        Me.Item61.Height = 8
        Me.Item61.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item61.Name = "Item61"
        '
        'Header_HP2_Messwerte
        '
        Me.Header_HP2_Messwerte.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_HP2_Messwerte.LabelWidth = 48
        Me.Header_HP2_Messwerte.Name = "Header_HP2_Messwerte"
        Me.Header_HP2_Messwerte.Text = "S: 123,456 / R: 123,4567 / Z: 123,4567"
        Me.Header_HP2_Messwerte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_HP2_Messwerte.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'Item62
        '
        Me.Item62.Enabled = False
        Me.Item62.Height = 8
        Me.Item62.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item62.Name = "Item62"
        '
        'Header_P_Messwerte
        '
        Me.Header_P_Messwerte.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_P_Messwerte.LabelWidth = 48
        Me.Header_P_Messwerte.Name = "Header_P_Messwerte"
        Me.Header_P_Messwerte.Text = "R: 123,4567 / Z: 123,4567"
        Me.Header_P_Messwerte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_P_Messwerte.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'Item63
        '
        Me.Item63.Enabled = False
        Me.Item63.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item63.Name = "Item63"
        '
        'Header_GW_Messen
        '
        Me.Header_GW_Messen.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_GW_Messen.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Header_GW_Messen.LabelWidth = 80
        Me.Header_GW_Messen.Name = "Header_GW_Messen"
        '
        'Item64
        '
        Me.Item64.Enabled = False
        Me.Item64.Height = 14
        Me.Item64.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item64.Name = "Item64"
        '
        'Header_P_gerechnet
        '
        Me.Header_P_gerechnet.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_P_gerechnet.Label = "P (ger.):"
        Me.Header_P_gerechnet.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header_P_gerechnet.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Header_P_gerechnet.LabelWidth = 48
        Me.Header_P_gerechnet.Name = "Header_P_gerechnet"
        Me.Header_P_gerechnet.Text = "S: 123,456 / R: 123,4567 / Z: 123,4567"
        Me.Header_P_gerechnet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_P_gerechnet.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'Item65
        '
        Me.Item65.Enabled = False
        Me.Item65.Height = 2
        Me.Item65.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item65.Name = "Item65"
        '
        'Header_P_Abstand
        '
        Me.Header_P_Abstand.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_P_Abstand.ItemWidth = 120
        Me.Header_P_Abstand.Label = "HP1 - P:"
        Me.Header_P_Abstand.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header_P_Abstand.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Header_P_Abstand.LabelWidth = 48
        Me.Header_P_Abstand.Name = "Header_P_Abstand"
        Me.Header_P_Abstand.Text = "123,456"
        Me.Header_P_Abstand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_P_Abstand.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'Header_GW_Länge
        '
        Me.Header_GW_Länge.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_GW_Länge.Label = "L:"
        Me.Header_GW_Länge.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header_GW_Länge.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Header_GW_Länge.LabelWidth = 15
        Me.Header_GW_Länge.Name = "Header_GW_Länge"
        Me.Header_GW_Länge.NewLine = False
        Me.Header_GW_Länge.Text = "123,456"
        Me.Header_GW_Länge.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPicture_MideVo1
        '
        Me.ItemPicture_MideVo1.AutoTransparent = False
        Me.ItemPicture_MideVo1.Enabled = False
        Me.ItemPicture_MideVo1.freie_Positionierung = True
        Me.ItemPicture_MideVo1.Image = CType(resources.GetObject("ItemPicture_MideVo1.Image"), System.Drawing.Bitmap)
        Me.ItemPicture_MideVo1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPicture_MideVo1.ItemWidth = 0
        Me.ItemPicture_MideVo1.Name = "ItemPicture_MideVo1"
        Me.ItemPicture_MideVo1.Stretch_Image = True
        Me.ItemPicture_MideVo1.XY_Position_auf_Detailview = New System.Drawing.Rectangle(4, 118, 110, 37)
        '
        'ItemPageBreak_GWS_P_Messen
        '
        Me.ItemPageBreak_GWS_P_Messen.Name = "ItemPageBreak_GWS_P_Messen"
        Me.ItemPageBreak_GWS_P_Messen.Text = "    Pkt-Pkt-Winkel"
        '
        'HeaderGW2
        '
        Me.HeaderGW2.Height = 0
        Me.HeaderGW2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.HeaderGW2.Label = "Geraden-/Winkelschnitt"
        Me.HeaderGW2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.HeaderGW2.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.HeaderGW2.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderGW2.Name = "HeaderGW2"
        Me.HeaderGW2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item66
        '
        Me.Item66.Enabled = False
        Me.Item66.Height = 8
        Me.Item66.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item66.Name = "Item66"
        '
        'Header_HP1_Messwerte2
        '
        Me.Header_HP1_Messwerte2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_HP1_Messwerte2.LabelWidth = 48
        Me.Header_HP1_Messwerte2.Name = "Header_HP1_Messwerte2"
        Me.Header_HP1_Messwerte2.Text = "S: 123,456 / R: 123,4567 / Z: 123,4567"
        Me.Header_HP1_Messwerte2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_HP1_Messwerte2.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'Item67
        '
        Me.Item67.Enabled = False
        Me.Item67.Height = 8
        Me.Item67.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item67.Name = "Item67"
        '
        'Header_HP2_Messwerte2
        '
        Me.Header_HP2_Messwerte2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_HP2_Messwerte2.LabelWidth = 48
        Me.Header_HP2_Messwerte2.Name = "Header_HP2_Messwerte2"
        Me.Header_HP2_Messwerte2.Text = "S: 123,456 / R: 123,4567 / Z: 123,4567"
        Me.Header_HP2_Messwerte2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_HP2_Messwerte2.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'Item69
        '
        Me.Item69.Enabled = False
        Me.Item69.Height = 8
        Me.Item69.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item69.Name = "Item69"
        '
        'cmbAbstand_P_HP1HP2
        '
        Me.cmbAbstand_P_HP1HP2.DropDownStyle = Renvaren.Controls.DetailView.RenvarenComboBoxStyle.DropDownList
        Me.cmbAbstand_P_HP1HP2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Center
        Me.cmbAbstand_P_HP1HP2.ItemWidth = 155
        Me.cmbAbstand_P_HP1HP2.LabelDrawShortcuts = True
        Me.cmbAbstand_P_HP1HP2.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.cmbAbstand_P_HP1HP2.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.cmbAbstand_P_HP1HP2.LabelWidth = 44
        Me.cmbAbstand_P_HP1HP2.Name = "cmbAbstand_P_HP1HP2"
        Me.cmbAbstand_P_HP1HP2.SelectedIndex = 0
        Me.cmbAbstand_P_HP1HP2.StringData = New String() {"Abstand HP1", "Abstand HP2"}
        Me.cmbAbstand_P_HP1HP2.Text = "Abstand HP1"
        '
        'txtAbstand_P_HP1HP2
        '
        Me.txtAbstand_P_HP1HP2.Beschreibung_OnScreen_Tastatur = "Abstand (m):"
        Me.txtAbstand_P_HP1HP2.DecimalPlaces = 3
        Me.txtAbstand_P_HP1HP2.DisplayFormat = "{0:0.000}"
        Me.txtAbstand_P_HP1HP2.Disto_unterstützt = True
        Me.txtAbstand_P_HP1HP2.Label = "m"
        Me.txtAbstand_P_HP1HP2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAbstand_P_HP1HP2.LabelDrawShortcuts = True
        Me.txtAbstand_P_HP1HP2.LabelShortcutBackColor = System.Drawing.Color.Transparent
        Me.txtAbstand_P_HP1HP2.LabelShortcutForeColor = System.Drawing.Color.Red
        Me.txtAbstand_P_HP1HP2.LabelWidth = 10
        Me.txtAbstand_P_HP1HP2.Maximum = New Decimal(New Integer() {99999, 0, 0, 196608})
        Me.txtAbstand_P_HP1HP2.Minimum = New Decimal(New Integer() {99999, 0, 0, -2147287040})
        Me.txtAbstand_P_HP1HP2.Name = "txtAbstand_P_HP1HP2"
        Me.txtAbstand_P_HP1HP2.NewLine = False
        Me.txtAbstand_P_HP1HP2.NumericValue = New Decimal(New Integer() {99999, 0, 0, -2147287040})
        Me.txtAbstand_P_HP1HP2.ShowArrows = False
        Me.txtAbstand_P_HP1HP2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.NumericTextbox
        Me.txtAbstand_P_HP1HP2.UpDownAlign = Renvaren.Controls.NumericUpDown.UpDownAlignment.Right
        Me.txtAbstand_P_HP1HP2.UpDownWidth = 0
        '
        'Item70
        '
        Me.Item70.Enabled = False
        Me.Item70.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item70.Name = "Item70"
        '
        'Header_GW_Messen2
        '
        Me.Header_GW_Messen2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_GW_Messen2.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Header_GW_Messen2.LabelWidth = 80
        Me.Header_GW_Messen2.Name = "Header_GW_Messen2"
        '
        'Item71
        '
        Me.Item71.Enabled = False
        Me.Item71.Height = 14
        Me.Item71.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item71.Name = "Item71"
        '
        'Header_P_gerechnet2
        '
        Me.Header_P_gerechnet2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_P_gerechnet2.Label = "P (ger.):"
        Me.Header_P_gerechnet2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header_P_gerechnet2.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Header_P_gerechnet2.LabelWidth = 48
        Me.Header_P_gerechnet2.Name = "Header_P_gerechnet2"
        Me.Header_P_gerechnet2.Text = "S: 123,456 / R: 123,4567 / Z: 123,4567"
        Me.Header_P_gerechnet2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_P_gerechnet2.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'Item72
        '
        Me.Item72.Enabled = False
        Me.Item72.Height = 2
        Me.Item72.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item72.Name = "Item72"
        '
        'Header_P_Abstand2
        '
        Me.Header_P_Abstand2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Header_P_Abstand2.ItemWidth = 120
        Me.Header_P_Abstand2.Label = "HP1 - HP2:"
        Me.Header_P_Abstand2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Header_P_Abstand2.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Header_P_Abstand2.LabelWidth = 60
        Me.Header_P_Abstand2.Name = "Header_P_Abstand2"
        Me.Header_P_Abstand2.Text = "123,456"
        Me.Header_P_Abstand2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Header_P_Abstand2.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        '
        'ItemPicture_MideVo2
        '
        Me.ItemPicture_MideVo2.AutoTransparent = False
        Me.ItemPicture_MideVo2.Enabled = False
        Me.ItemPicture_MideVo2.freie_Positionierung = True
        Me.ItemPicture_MideVo2.Image = CType(resources.GetObject("ItemPicture_MideVo2.Image"), System.Drawing.Bitmap)
        Me.ItemPicture_MideVo2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.ItemPicture_MideVo2.ItemWidth = 0
        Me.ItemPicture_MideVo2.Name = "ItemPicture_MideVo2"
        Me.ItemPicture_MideVo2.Stretch_Image = True
        Me.ItemPicture_MideVo2.XY_Position_auf_Detailview = New System.Drawing.Rectangle(4, 118, 110, 37)
        '
        'ItemPageBreak_GWS_P_Abstand
        '
        Me.ItemPageBreak_GWS_P_Abstand.Name = "ItemPageBreak_GWS_P_Abstand"
        Me.ItemPageBreak_GWS_P_Abstand.Text = "    Pkt-Pkt-Maß"
        '
        'cmdMessung_GW
        '
        Me.cmdMessung_GW.BackColor = System.Drawing.Color.Silver
        Me.cmdMessung_GW.BorderColor = System.Drawing.Color.Black
        Me.cmdMessung_GW.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Flat
        Me.cmdMessung_GW.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdMessung_GW.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMessung_GW.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdMessung_GW.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdMessung_GW.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdMessung_GW.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdMessung_GW.ImageDefault = CType(resources.GetObject("cmdMessung_GW.ImageDefault"), System.Drawing.Image)
        Me.cmdMessung_GW.ImageVgaDefault = CType(resources.GetObject("cmdMessung_GW.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdMessung_GW.Location = New System.Drawing.Point(158, 63)
        Me.cmdMessung_GW.Name = "cmdMessung_GW"
        Me.cmdMessung_GW.Rechtsklick_möglich = False
        Me.cmdMessung_GW.Size = New System.Drawing.Size(36, 36)
        Me.cmdMessung_GW.TabIndex = 131
        Me.cmdMessung_GW.TabStop = False
        Me.cmdMessung_GW.Visible = False
        Me.cmdMessung_GW.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'Item58
        '
        Me.Item58.Height = 0
        Me.Item58.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item58.Label = "Geraden-/Winkelschnitt"
        Me.Item58.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Item58.LabelAutoHeight = True
        Me.Item58.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Item58.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Item58.Name = "Item58"
        Me.Item58.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Header
        '
        'Item60
        '
        Me.Item60.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item60.Label = "HP1:"
        Me.Item60.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.Item60.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Item60.LabelWidth = 32
        Me.Item60.Name = "Item60"
        '
        'frmPolarpunktberechnung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlGeradeWinkelMessung)
        Me.Controls.Add(Me.cmdMessung_E)
        Me.Controls.Add(Me.cmdMessung_GW)
        Me.Controls.Add(Me.cmdFoto)
        Me.Controls.Add(Me.cmdAGBogenfunktion)
        Me.Controls.Add(Me.cmdAGLinienfunktion)
        Me.Controls.Add(Me.cmdAGLinienarten)
        Me.Controls.Add(Me.cmdAGDialog)
        Me.Controls.Add(Me.cmdAchse_Maße)
        Me.Controls.Add(Me.cmdAchse_Löschen)
        Me.Controls.Add(Me.cmdAchse_Hinzu)
        Me.Controls.Add(Me.cmdAbsteckung_T)
        Me.Controls.Add(Me.cmdSG_OK)
        Me.Controls.Add(Me.cmdSG_Abbrechen)
        Me.Controls.Add(Me.cmdAbsteckung_I)
        Me.Controls.Add(Me.cmdAbsteckung_Abbrechen)
        Me.Controls.Add(Me.cmdAbsteckung_Übernehmen)
        Me.Controls.Add(Me.cmdAbsteckung_R)
        Me.Controls.Add(Me.pnlAchsabsteckung_Messwerte)
        Me.Controls.Add(Me.cmdLöschen)
        Me.Controls.Add(Me.cmdHinzu)
        Me.Controls.Add(Me.cmdRechtsNeu)
        Me.Controls.Add(Me.cmdLinksNeu)
        Me.Controls.Add(Me.cmdMessung_I)
        Me.Controls.Add(Me.cmdMessung_R)
        Me.Controls.Add(Me.cmdMessung_W)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPolarpunktberechnung"
        Me.Text = "Polarpunktberechnung"
        CType(Me.cmdMessung_W, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMessung_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMessung_I, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMessung_E, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLöschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHinzu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdRechtsNeu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLinksNeu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdSG_OK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdSG_Abbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAchsabsteckung_Messwerte.ResumeLayout(False)
        CType(Me.cmdAchsabsteckung_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAchsabsteckung_I, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAchsabsteckung_Meßwerte_Abbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAchsabsteckung_O, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAchsabsteckung_Meßwerte_OK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAchsabsteckung_Meßwerte_neu_Messen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbsteckung_I, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbsteckung_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbsteckung_Übernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbsteckung_Abbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbsteckung_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAchse_Hinzu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAchse_Löschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAchse_Maße, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAGBogenfunktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAGLinienfunktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAGLinienarten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAGDialog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGeradeWinkelMessung.ResumeLayout(False)
        CType(Me.cmdGW_Messung_I, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdGW_Messung_W, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdGW_Messung_O, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdGW_Abbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdGW_OK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMessung_GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
