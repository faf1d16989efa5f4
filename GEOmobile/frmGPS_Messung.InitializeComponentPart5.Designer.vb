Partial Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGPS_Messung))
        Me.cmdAGDialog.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAGDialog.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.cmdAGDialog.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.horizontal)
        Me.cmdAGDialog.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.cmdAGDialog.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Bearbeiten
        Me.cmdAGDialog.ImageDefault = CType(resources.GetObject("cmdAGDialog.ImageDefault"), System.Drawing.Image)
        Me.cmdAGDialog.ImageVgaDefault = CType(resources.GetObject("cmdAGDialog.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdAGDialog.Location = New System.Drawing.Point(247, 152)
        Me.cmdAGDialog.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAGDialog.Name = "cmdAGDialog"
        Me.cmdAGDialog.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAGDialog.Rechtsklick_möglich = False
        Me.cmdAGDialog.Size = New System.Drawing.Size(24, 24)
        Me.cmdAGDialog.StretchImage = True
        Me.cmdAGDialog.TabIndex = 122
        Me.cmdAGDialog.Visible = False
        Me.cmdAGDialog.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAGLinienarten
        '
        Me.cmdAGLinienarten.BackColor = System.Drawing.Color.Silver
        Me.cmdAGLinienarten.BorderColor = System.Drawing.Color.Black
        Me.cmdAGLinienarten.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdAGLinienarten.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAGLinienarten.Enabled = False
        Me.cmdAGLinienarten.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAGLinienarten.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAGLinienarten.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAGLinienarten.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.cmdAGLinienarten.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.horizontal)
        Me.cmdAGLinienarten.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.cmdAGLinienarten.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAGLinienarten.Location = New System.Drawing.Point(121, 152)
        Me.cmdAGLinienarten.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAGLinienarten.Name = "cmdAGLinienarten"
        Me.cmdAGLinienarten.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAGLinienarten.Rechtsklick_möglich = False
        Me.cmdAGLinienarten.Size = New System.Drawing.Size(120, 24)
        Me.cmdAGLinienarten.StretchImage = True
        Me.cmdAGLinienarten.TabIndex = 115
        Me.cmdAGLinienarten.Visible = False
        Me.cmdAGLinienarten.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAGLinienfunktion
        '
        Me.cmdAGLinienfunktion.BackColor = System.Drawing.Color.Silver
        Me.cmdAGLinienfunktion.BorderColor = System.Drawing.Color.Black
        Me.cmdAGLinienfunktion.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdAGLinienfunktion.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAGLinienfunktion.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAGLinienfunktion.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAGLinienfunktion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAGLinienfunktion.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.cmdAGLinienfunktion.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.horizontal)
        Me.cmdAGLinienfunktion.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.cmdAGLinienfunktion.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAGLinienfunktion.Location = New System.Drawing.Point(37, 152)
        Me.cmdAGLinienfunktion.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAGLinienfunktion.Name = "cmdAGLinienfunktion"
        Me.cmdAGLinienfunktion.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAGLinienfunktion.Rechtsklick_möglich = False
        Me.cmdAGLinienfunktion.Size = New System.Drawing.Size(36, 24)
        Me.cmdAGLinienfunktion.StretchImage = True
        Me.cmdAGLinienfunktion.TabIndex = 116
        Me.cmdAGLinienfunktion.Visible = False
        Me.cmdAGLinienfunktion.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdAGBogenfunktion
        '
        Me.cmdAGBogenfunktion.BackColor = System.Drawing.Color.Silver
        Me.cmdAGBogenfunktion.BorderColor = System.Drawing.Color.Black
        Me.cmdAGBogenfunktion.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdAGBogenfunktion.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAGBogenfunktion.Enabled = False
        Me.cmdAGBogenfunktion.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAGBogenfunktion.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAGBogenfunktion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAGBogenfunktion.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.cmdAGBogenfunktion.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.horizontal)
        Me.cmdAGBogenfunktion.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.cmdAGBogenfunktion.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAGBogenfunktion.Location = New System.Drawing.Point(79, 152)
        Me.cmdAGBogenfunktion.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAGBogenfunktion.Name = "cmdAGBogenfunktion"
        Me.cmdAGBogenfunktion.PressedForeColor = System.Drawing.Color.Black
        Me.cmdAGBogenfunktion.Rechtsklick_möglich = False
        Me.cmdAGBogenfunktion.Size = New System.Drawing.Size(36, 24)
        Me.cmdAGBogenfunktion.StretchImage = True
        Me.cmdAGBogenfunktion.TabIndex = 117
        Me.cmdAGBogenfunktion.Visible = False
        Me.cmdAGBogenfunktion.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'itmAntennentyp
        '
        Me.itmAntennentyp.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.itmAntennentyp.LabelWidth = 0
        Me.itmAntennentyp.Name = "itmAntennentyp"
        Me.itmAntennentyp.Text = "ALRINOR GG02"
        Me.itmAntennentyp.TextFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        '
        'cmdFoto
        '
        Me.cmdFoto.BackColor = System.Drawing.Color.Silver
        Me.cmdFoto.BorderColor = System.Drawing.Color.Black
        Me.cmdFoto.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FixedSingle
        Me.cmdFoto.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdFoto.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdFoto.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdFoto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdFoto.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.cmdFoto.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.horizontal)
        Me.cmdFoto.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.vertical)
        Me.cmdFoto.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdFoto.ImageDefault = CType(resources.GetObject("cmdFoto.ImageDefault"), System.Drawing.Image)
        Me.cmdFoto.ImageVgaDefault = CType(resources.GetObject("cmdFoto.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdFoto.Location = New System.Drawing.Point(301, 186)
        Me.cmdFoto.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdFoto.Name = "cmdFoto"
        Me.cmdFoto.PressedForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdFoto.Rechtsklick_möglich = True
        Me.cmdFoto.Size = New System.Drawing.Size(36, 24)
        Me.cmdFoto.StretchImage = True
        Me.cmdFoto.TabIndex = 125
        Me.cmdFoto.Visible = False
        Me.cmdFoto.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'frmGPS_Messung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdFoto)
        Me.Controls.Add(Me.cmdAGBogenfunktion)
        Me.Controls.Add(Me.cmdAGLinienfunktion)
        Me.Controls.Add(Me.cmdAGLinienarten)
        Me.Controls.Add(Me.cmdAGDialog)
        Me.Controls.Add(Me.cmdPunktverschub)
        Me.Controls.Add(Me.cmdAchse_Maße)
        Me.Controls.Add(Me.cmdAchse_Löschen)
        Me.Controls.Add(Me.cmdAchse_Hinzu)
        Me.Controls.Add(Me.cmdBogenschnitt)
        Me.Controls.Add(Me.cmdLöschen)
        Me.Controls.Add(Me.cmdHinzu)
        Me.Controls.Add(Me.cmdSG_Übernehmen)
        Me.Controls.Add(Me.cmdSG_Abbrechen)
        Me.Controls.Add(Me.cmdAbsteckmodus)
        Me.Controls.Add(Me.cmdMessung_StartStop_SG)
        Me.Controls.Add(Me.Antenne_Batteriestatus)
        Me.Controls.Add(Me.CtrlGpsSkyPlot1)
        Me.Controls.Add(Me.lbTrenner2)
        Me.Controls.Add(Me.lbTrenner1)
        Me.Controls.Add(Me.cmdXYZ)
        Me.Controls.Add(Me.cmdAbsteckung_Abbrechen)
        Me.Controls.Add(Me.cmdAbsteckung_Übernehmen)
        Me.Controls.Add(Me.cmdMessung_StartStop_Absteckung)
        Me.Controls.Add(Me.cmdMessung_StartStop)
        Me.Controls.Add(Me.cmdRechtsNeu)
        Me.Controls.Add(Me.cmdLinksNeu)
        Me.Controls.Add(Me.DetailView1)
        Me.Controls.Add(Me.ListBox_Antennentest)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGPS_Messung"
        Me.Text = "GPS Messung"
        CType(Me.cmdLöschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHinzu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdRechtsNeu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLinksNeu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMessung_StartStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMessung_StartStop_Absteckung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbsteckung_Übernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbsteckung_Abbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdXYZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdSG_Abbrechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdSG_Übernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMessung_StartStop_SG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbsteckmodus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdBogenschnitt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAchse_Maße, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAchse_Löschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAchse_Hinzu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPunktverschub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAGDialog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAGLinienarten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAGLinienfunktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAGBogenfunktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
