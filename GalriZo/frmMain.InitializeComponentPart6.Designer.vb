Partial Class frmMain
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(131, 127)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(42, 13)
        Me.Label29.TabIndex = 57
        Me.Label29.Text = "Lizenz:"
        Me.Label28.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.BackColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(6, 100)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(956, 1)
        Me.Label28.TabIndex = 55
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(120, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "Softlock:"
        '
        'Tab_Einrichtung
        '
        Me.Tab_Einrichtung.Controls.Add(Me.lbInstallationsverzeichnisTABLET2)
        Me.Tab_Einrichtung.Controls.Add(Me.lbInstallationsverzeichnisTABLET)
        Me.Tab_Einrichtung.Controls.Add(Me.lbNeustartHinweis)
        Me.Tab_Einrichtung.Controls.Add(Me.cmdExport)
        Me.Tab_Einrichtung.Controls.Add(Me.cmdImport)
        Me.Tab_Einrichtung.Controls.Add(Me.cmdLöschen)
        Me.Tab_Einrichtung.Controls.Add(Me.cmdHoch)
        Me.Tab_Einrichtung.Controls.Add(Me.cmdRunter)
        Me.Tab_Einrichtung.Controls.Add(Me.cmbGEOINTInstallation_Einrichtung)
        Me.Tab_Einrichtung.Controls.Add(Me.lbInstallationsverzeichnis)
        Me.Tab_Einrichtung.Controls.Add(Me.TabControl1)
        Me.Tab_Einrichtung.Controls.Add(Me.cmdHoleDateien)
        Me.Tab_Einrichtung.Controls.Add(Me.cmdOK)
        Me.Tab_Einrichtung.Location = New System.Drawing.Point(1, 27)
        Me.Tab_Einrichtung.Name = "Tab_Einrichtung"
        Me.Tab_Einrichtung.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Einrichtung.Size = New System.Drawing.Size(966, 407)
        Me.Tab_Einrichtung.TabStop = True
        Me.Tab_Einrichtung.Text = "Einrichtung                                 "
        '
        'lbInstallationsverzeichnisTABLET2
        '
        Me.lbInstallationsverzeichnisTABLET2.AutoSize = True
        Me.lbInstallationsverzeichnisTABLET2.BackColor = System.Drawing.Color.Transparent
        Me.lbInstallationsverzeichnisTABLET2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInstallationsverzeichnisTABLET2.Location = New System.Drawing.Point(146, 9)
        Me.lbInstallationsverzeichnisTABLET2.Name = "lbInstallationsverzeichnisTABLET2"
        Me.lbInstallationsverzeichnisTABLET2.Size = New System.Drawing.Size(134, 13)
        Me.lbInstallationsverzeichnisTABLET2.TabIndex = 73
        Me.lbInstallationsverzeichnisTABLET2.Text = "C:\Programme\IXRITRA\..."
        Me.lbInstallationsverzeichnisTABLET2.Visible = False
        '
        'lbInstallationsverzeichnisTABLET
        '
        Me.lbInstallationsverzeichnisTABLET.AutoSize = True
        Me.lbInstallationsverzeichnisTABLET.BackColor = System.Drawing.Color.Transparent
        Me.lbInstallationsverzeichnisTABLET.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInstallationsverzeichnisTABLET.Location = New System.Drawing.Point(11, 9)
        Me.lbInstallationsverzeichnisTABLET.Name = "lbInstallationsverzeichnisTABLET"
        Me.lbInstallationsverzeichnisTABLET.Size = New System.Drawing.Size(130, 13)
        Me.lbInstallationsverzeichnisTABLET.TabIndex = 72
        Me.lbInstallationsverzeichnisTABLET.Text = "Installationsverzeichnis:"
        Me.lbInstallationsverzeichnisTABLET.Visible = False
        '
        'lbNeustartHinweis
        '
        Me.lbNeustartHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lbNeustartHinweis.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNeustartHinweis.ForeColor = System.Drawing.Color.DarkRed
        Me.lbNeustartHinweis.Location = New System.Drawing.Point(583, 8)
        Me.lbNeustartHinweis.Name = "lbNeustartHinweis"
        Me.lbNeustartHinweis.Size = New System.Drawing.Size(365, 13)
        Me.lbNeustartHinweis.TabIndex = 71
        Me.lbNeustartHinweis.Text = "(Änderungen erst nach Speichern + Neustart von NorbeTia aktiv)"
        Me.lbNeustartHinweis.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbNeustartHinweis.Visible = False
        '
        'cmbGEOINTInstallation_Einrichtung
        '
        Me.cmbGEOINTInstallation_Einrichtung.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbGEOINTInstallation_Einrichtung.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGEOINTInstallation_Einrichtung.Location = New System.Drawing.Point(194, 4)
        Me.cmbGEOINTInstallation_Einrichtung.Name = "cmbGEOINTInstallation_Einrichtung"
        Me.cmbGEOINTInstallation_Einrichtung.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.ShadeBlue
        Me.cmbGEOINTInstallation_Einrichtung.Size = New System.Drawing.Size(387, 19)
        Me.cmbGEOINTInstallation_Einrichtung.TabIndex = 56
        Me.cmbGEOINTInstallation_Einrichtung.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'lbInstallationsverzeichnis
        '
        Me.lbInstallationsverzeichnis.AutoSize = True
        Me.lbInstallationsverzeichnis.BackColor = System.Drawing.Color.Transparent
        Me.lbInstallationsverzeichnis.Font = New System.Drawing.Font("Segoe UI", 6.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInstallationsverzeichnis.Location = New System.Drawing.Point(8, 9)
        Me.lbInstallationsverzeichnis.Name = "lbInstallationsverzeichnis"
        Me.lbInstallationsverzeichnis.Size = New System.Drawing.Size(180, 12)
        Me.lbInstallationsverzeichnis.TabIndex = 43
        Me.lbInstallationsverzeichnis.Text = "zu bearbeitende NorbeTia Installation:"
        '
        'Tab_Datenaustausch
        '
        Me.Tab_Datenaustausch.Controls.Add(Me.cmdDatenaustauschImport)
        Me.Tab_Datenaustausch.Controls.Add(Me.cmdDatenaustauschExport)
        Me.Tab_Datenaustausch.Controls.Add(Me.Label74)
        Me.Tab_Datenaustausch.Location = New System.Drawing.Point(1, 27)
        Me.Tab_Datenaustausch.Name = "Tab_Datenaustausch"
        Me.Tab_Datenaustausch.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Datenaustausch.Size = New System.Drawing.Size(966, 407)
        Me.Tab_Datenaustausch.TabStop = True
        Me.Tab_Datenaustausch.Text = "Im- / Export                              "
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(186, 48)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(606, 17)
        Me.Label74.TabIndex = 55
        Me.Label74.Text = "Hierüber können Sie alle Einstellungen sichern und z.B. auf ein anderes NorbeTia" & _
            "-System übertragen."
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.Transparent
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(8, 5)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(313, 102)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picLogo.TabIndex = 48
        Me.picLogo.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "richtig_64.png")
        Me.ImageList1.Images.SetKeyName(1, "löschen_64.png")
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        Me.ColorDialog1.Color = System.Drawing.Color.Transparent
        Me.ColorDialog1.FullOpen = True
        Me.ColorDialog1.SolidColorOnly = True
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.ShadeBlue
        Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        Me.uiPanel0.Id = New System.Guid("684a0359-06ae-49c3-89e2-2e67ab1119c1")
        Me.UiPanelManager1.Panels.Add(Me.uiPanel0)
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("684a0359-06ae-49c3-89e2-2e67ab1119c1"), Janus.Windows.UI.Dock.PanelDockStyle.Fill, New System.Drawing.Size(986, 580), True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("684a0359-06ae-49c3-89e2-2e67ab1119c1"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.EndPanelInfo()
        '
        'uiPanel0
        '
        Me.uiPanel0.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanel0.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseFormatStyle
        Me.uiPanel0.InnerContainer = Me.uiPanel0Container
        Me.uiPanel0.InnerContainerFormatStyle.BackColor = System.Drawing.Color.White
        Me.uiPanel0.InnerContainerFormatStyle.BackColorGradient = System.Drawing.Color.DimGray
        Me.uiPanel0.InnerContainerFormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Forward
        Me.uiPanel0.Location = New System.Drawing.Point(3, 3)
        Me.uiPanel0.Name = "uiPanel0"
        Me.uiPanel0.Size = New System.Drawing.Size(986, 580)
        Me.uiPanel0.TabIndex = 4
        Me.uiPanel0.Text = "Panel 0"
        '
        'uiPanel0Container
        '
        Me.uiPanel0Container.BackColor = System.Drawing.SystemColors.Control
        Me.uiPanel0Container.Controls.Add(Me.RibbonStatusBar1)
        Me.uiPanel0Container.Controls.Add(Me.cmdGerätebildschirm)
        Me.uiPanel0Container.Controls.Add(Me.cmdFernwartung)
        Me.uiPanel0Container.Controls.Add(Me.cmdÄnderungsliste)
        Me.uiPanel0Container.Controls.Add(Me.cmdHandbuch)
        Me.uiPanel0Container.Controls.Add(Me.TabControl2)
        Me.uiPanel0Container.Controls.Add(Me.cmdUpdate_Download)
        Me.uiPanel0Container.Controls.Add(Me.picLogo)
        Me.uiPanel0Container.Controls.Add(Me.lbVerbindungsstatus)
        Me.uiPanel0Container.Controls.Add(Me.picDevice)
        Me.uiPanel0Container.Location = New System.Drawing.Point(1, 1)
        Me.uiPanel0Container.Name = "uiPanel0Container"
        Me.uiPanel0Container.Size = New System.Drawing.Size(984, 578)
        Me.uiPanel0Container.TabIndex = 0
        '
        'RibbonStatusBar1
        '
        Me.RibbonStatusBar1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonStatusBar1.LeftPanelCommands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.lblVersion})
        Me.RibbonStatusBar1.Location = New System.Drawing.Point(0, 558)
        Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
        Me.RibbonStatusBar1.OfficeColorScheme = Janus.Windows.Ribbon.OfficeColorScheme.Custom
        Me.RibbonStatusBar1.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.RibbonStatusBar1.RightPanelCommands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.LabelCommand2})
        Me.RibbonStatusBar1.ShowSizeGrip = False
        Me.RibbonStatusBar1.ShowToolTips = False
        Me.RibbonStatusBar1.Size = New System.Drawing.Size(984, 20)
        Me.RibbonStatusBar1.SuperTipComponent.AutoPopDelay = 2000
        Me.RibbonStatusBar1.SuperTipComponent.ImageList = Nothing
        Me.RibbonStatusBar1.TabIndex = 71
        Me.RibbonStatusBar1.Text = "RibbonStatusBar1"
        Me.RibbonStatusBar1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2010
        '
        'lblVersion
        '
        Me.lblVersion.AllowAddToQuickAccessBar = False
        Me.lblVersion.Key = "LabelCommand1"
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Text = "Version"
        '
        'LabelCommand2
        '
        Me.LabelCommand2.AllowAddToQuickAccessBar = False
        Me.LabelCommand2.Icon = CType(resources.GetObject("LabelCommand2.Icon"), System.Drawing.Icon)
        Me.LabelCommand2.Key = "LabelCommand1"
        Me.LabelCommand2.Name = "LabelCommand2"
        Me.LabelCommand2.Text = "IXRITRA Vermessungssysteme GmbH"
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.EnableGlassEffect = False
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.OfficeColorScheme = Janus.Windows.Ribbon.OfficeColorScheme.ShadeBlue
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2010
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(992, 586)
        Me.Controls.Add(Me.uiPanel0)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1000, 620)
        Me.MinimumSize = New System.Drawing.Size(1000, 620)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GalriZo"
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage_GEOINT_INI_allgemein.ResumeLayout(False)
        Me.TabPage_GEOINT_INI_allgemein.PerformLayout()
        Me.pnlEingabe_Sonderfälle.ResumeLayout(False)
        Me.pnlEingabe_Sonderfälle.PerformLayout()
        CType(Me.txtPNR_Inkrement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtErdradius, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPNRSuchradius, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_GEOINT_INI_Erfassung.ResumeLayout(False)
        Me.TabPage_GEOINT_INI_Erfassung.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.txtGPS_Mittelung_ZeitlicherAbstand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPS_Antennenhöhe_Fix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPS_Messung_Messungsverzögerung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPS_Einzelmessung_im_Durchmesser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPS_Nachmessung_Anzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPS_Messung_automatisch_beenden_Epochen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKanal_KonstanterAbstand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKanal_Fehlertoleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKanal_Prismenabstand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPS_Höhenoffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPS_Elevationsmaske, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPS_Kontrolle_DOP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPS_Kontrolle_KQ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Meßstapel_XML.ResumeLayout(False)
        CType(Me.DataGridView_Meßstapel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_GEOINT_INI_Grafik.ResumeLayout(False)
        Me.TabPage_GEOINT_INI_Grafik.PerformLayout()
        CType(Me.txtGrafik_Umringsfaktor_Berechnungszoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGrafik_Details, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHilfspunkte_StartPNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTextMaximalgröße, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLinieMaximalbreite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTextMinimalgröße, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPunktMaximalgröße, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_AUTOgraf.ResumeLayout(False)
        Me.TabPage_AUTOgraf.PerformLayout()
        CType(Me.txtSY6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView_AUTOgraf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSY32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSY31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSY83, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSY82, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSY81, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_LST_XML.ResumeLayout(False)
        CType(Me.DataGridView_LST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_HST_XML.ResumeLayout(False)
        CType(Me.DataGridView_HST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_RH_XML.ResumeLayout(False)
        CType(Me.DataGridView_AH_RH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Exzentren_XML.ResumeLayout(False)
        CType(Me.DataGridView_Exzentren, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Prismen_XML.ResumeLayout(False)
        CType(Me.DataGridView_Prismen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Bemerkungen_XML.ResumeLayout(False)
        CType(Me.DataGridView_Bemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_SY_XML.ResumeLayout(False)
        CType(Me.DataGridView_SY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_ABM_XML.ResumeLayout(False)
        CType(Me.DataGridView_ABM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_DES_XML.ResumeLayout(False)
        Me.TabPage_DES_XML.PerformLayout()
        CType(Me.DataGridView_DES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_GST_XML.ResumeLayout(False)
        Me.TabPage_GST_XML.PerformLayout()
        CType(Me.DataGridView_GST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_KST_XML.ResumeLayout(False)
        CType(Me.DataGridView_KST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_GEOID.ResumeLayout(False)
        Me.TabPage_GEOID.PerformLayout()
        CType(Me.picDevice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.Tab_Installation.ResumeLayout(False)
        Me.Tab_Installation.PerformLayout()
        Me.Tab_Lizenz.ResumeLayout(False)
        Me.Tab_Lizenz.PerformLayout()
        Me.pnlTABLET.ResumeLayout(False)
        Me.pnlTABLET.PerformLayout()
        Me.Tab_Einrichtung.ResumeLayout(False)
        Me.Tab_Einrichtung.PerformLayout()
        Me.Tab_Datenaustausch.ResumeLayout(False)
        Me.Tab_Datenaustausch.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanel0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanel0.ResumeLayout(False)
        Me.uiPanel0Container.ResumeLayout(False)
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
