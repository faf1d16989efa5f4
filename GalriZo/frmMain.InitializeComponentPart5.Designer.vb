Imports System.xml
Imports System.io.ports
Imports Janus.Windows.GridEX

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form


#Region "Vom Windows Form Designer generierter Code"

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Label66.TabIndex = 149
        Me.Label66.Text = "Farbe:"
        Me.txtGST_Farbe_3.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtGST_Farbe_3.Location = New System.Drawing.Point(713, 178)
        Me.txtGST_Farbe_3.MaxLength = 16
        Me.txtGST_Farbe_3.Name = "txtGST_Farbe_3"
        Me.txtGST_Farbe_3.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Black
        Me.txtGST_Farbe_3.Size = New System.Drawing.Size(211, 22)
        Me.txtGST_Farbe_3.TabIndex = 147
        Me.ToolTip1.SetToolTip(Me.txtGST_Farbe_3, "Geben Sie hier den GST bzw. den GST-Bereich an, welchem diese Farbe zugeordnet wer" &
        "den soll." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bei" &
        "spiele:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """2000"" " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """2000, 2100, 2200""" &
        "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """2100-2300""")
        Me.txtGST_Farbe_3.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(630, 181)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(71, 13)
        Me.Label63.TabIndex = 146
        Me.Label63.Text = "GST-Bereich:"
        '
        'cmdGST_Farbe_3
        '
        Me.cmdGST_Farbe_3.BackColor = System.Drawing.Color.White
        Me.cmdGST_Farbe_3.HighlightActiveButton = False
        Me.cmdGST_Farbe_3.Location = New System.Drawing.Point(574, 170)
        Me.cmdGST_Farbe_3.Name = "cmdGST_Farbe_3"
        Me.cmdGST_Farbe_3.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdGST_Farbe_3.Size = New System.Drawing.Size(50, 34)
        Me.cmdGST_Farbe_3.TabIndex = 144
        Me.ToolTip1.SetToolTip(Me.cmdGST_Farbe_3, "Öffnet ein Fenster zur Auswahl einer Farbe für diesen GST-Bereich.")
        Me.cmdGST_Farbe_3.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Location = New System.Drawing.Point(531, 181)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(39, 13)
        Me.Label64.TabIndex = 145
        Me.Label64.Text = "Farbe:"
        '
        'txtGST_Farbe_2
        '
        Me.txtGST_Farbe_2.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtGST_Farbe_2.Location = New System.Drawing.Point(713, 138)
        Me.txtGST_Farbe_2.MaxLength = 16
        Me.txtGST_Farbe_2.Name = "txtGST_Farbe_2"
        Me.txtGST_Farbe_2.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Black
        Me.txtGST_Farbe_2.Size = New System.Drawing.Size(211, 22)
        Me.txtGST_Farbe_2.TabIndex = 143
        Me.ToolTip1.SetToolTip(Me.txtGST_Farbe_2, "Geben Sie hier den GST bzw. den GST-Bereich an, welchem diese Farbe zugeordnet wer" &
        "den soll." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bei" &
        "spiele:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """2000"" " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """2000, 2100, 2200""" &
        "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """2100-2300""")
        Me.txtGST_Farbe_2.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Location = New System.Drawing.Point(630, 141)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(71, 13)
        Me.Label61.TabIndex = 142
        Me.Label61.Text = "GST-Bereich:"
        '
        'cmdGST_Farbe_2
        '
        Me.cmdGST_Farbe_2.BackColor = System.Drawing.Color.White
        Me.cmdGST_Farbe_2.HighlightActiveButton = False
        Me.cmdGST_Farbe_2.Location = New System.Drawing.Point(574, 130)
        Me.cmdGST_Farbe_2.Name = "cmdGST_Farbe_2"
        Me.cmdGST_Farbe_2.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdGST_Farbe_2.Size = New System.Drawing.Size(50, 34)
        Me.cmdGST_Farbe_2.TabIndex = 140
        Me.ToolTip1.SetToolTip(Me.cmdGST_Farbe_2, "Öffnet ein Fenster zur Auswahl einer Farbe für diesen GST-Bereich.")
        Me.cmdGST_Farbe_2.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Location = New System.Drawing.Point(531, 141)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(39, 13)
        Me.Label62.TabIndex = 141
        Me.Label62.Text = "Farbe:"
        '
        'txtGST_Farbe_1
        '
        Me.txtGST_Farbe_1.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtGST_Farbe_1.Location = New System.Drawing.Point(713, 98)
        Me.txtGST_Farbe_1.MaxLength = 16
        Me.txtGST_Farbe_1.Name = "txtGST_Farbe_1"
        Me.txtGST_Farbe_1.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Black
        Me.txtGST_Farbe_1.Size = New System.Drawing.Size(211, 22)
        Me.txtGST_Farbe_1.TabIndex = 139
        Me.ToolTip1.SetToolTip(Me.txtGST_Farbe_1, "Geben Sie hier den GST bzw. den GST-Bereich an, welchem diese Farbe zugeordnet wer" &
        "den soll." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bei" &
        "spiele:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """2000"" " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """2000, 2100, 2200""" &
        "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """2100-2300""")
        Me.txtGST_Farbe_1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Location = New System.Drawing.Point(630, 101)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(71, 13)
        Me.Label60.TabIndex = 110
        Me.Label60.Text = "GST-Bereich:"
        '
        'cmdGST_Farbe_1
        '
        Me.cmdGST_Farbe_1.BackColor = System.Drawing.Color.White
        Me.cmdGST_Farbe_1.HighlightActiveButton = False
        Me.cmdGST_Farbe_1.Location = New System.Drawing.Point(574, 90)
        Me.cmdGST_Farbe_1.Name = "cmdGST_Farbe_1"
        Me.cmdGST_Farbe_1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdGST_Farbe_1.Size = New System.Drawing.Size(50, 34)
        Me.cmdGST_Farbe_1.TabIndex = 62
        Me.ToolTip1.SetToolTip(Me.cmdGST_Farbe_1, "Öffnet ein Fenster zur Auswahl einer Farbe für diesen GST-Bereich.")
        Me.cmdGST_Farbe_1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Location = New System.Drawing.Point(490, 34)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(436, 32)
        Me.Label59.TabIndex = 109
        Me.Label59.Text = "Definieren sie hier optional bis zu 5 unterschiedliche Farben und geben den gewün" &
    "schten GST-Bereich an (z.B. ""2000"" oder ""2100 - 2300""):"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Location = New System.Drawing.Point(531, 101)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(39, 13)
        Me.Label57.TabIndex = 108
        Me.Label57.Text = "Farbe:"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(490, 12)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(201, 13)
        Me.Label58.TabIndex = 107
        Me.Label58.Text = "Farben für GST festlegen (z.B. Grafik):"
        '
        'DataGridView_GST
        '
        Me.DataGridView_GST.AllowUserToResizeRows = False
        Me.DataGridView_GST.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_GST.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView_GST.Enabled = False
        Me.DataGridView_GST.Location = New System.Drawing.Point(6, 12)
        Me.DataGridView_GST.Name = "DataGridView_GST"
        Me.DataGridView_GST.Size = New System.Drawing.Size(475, 272)
        Me.DataGridView_GST.TabIndex = 2
        '
        'TabPage_KST_XML
        '
        Me.TabPage_KST_XML.Controls.Add(Me.DataGridView_KST)
        Me.TabPage_KST_XML.Location = New System.Drawing.Point(1, 27)
        Me.TabPage_KST_XML.Name = "TabPage_KST_XML"
        Me.TabPage_KST_XML.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_KST_XML.Size = New System.Drawing.Size(940, 302)
        Me.TabPage_KST_XML.TabStop = True
        Me.TabPage_KST_XML.Text = "KST"
        '
        'DataGridView_KST
        '
        Me.DataGridView_KST.AllowUserToResizeRows = False
        Me.DataGridView_KST.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_KST.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_KST.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView_KST.Enabled = False
        Me.DataGridView_KST.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView_KST.Name = "DataGridView_KST"
        Me.DataGridView_KST.Size = New System.Drawing.Size(934, 296)
        Me.DataGridView_KST.TabIndex = 2
        '
        'TabPage_GEOID
        '
        Me.TabPage_GEOID.Controls.Add(Me.cmdGeoidtabelle_Suchen)
        Me.TabPage_GEOID.Controls.Add(Me.txtGeoidundulationsdatei)
        Me.TabPage_GEOID.Controls.Add(Me.Label88)
        Me.TabPage_GEOID.Controls.Add(Me.cmdGeoidtabelle_Übertragen)
        Me.TabPage_GEOID.Controls.Add(Me.Label86)
        Me.TabPage_GEOID.Controls.Add(Me.Label87)
        Me.TabPage_GEOID.Location = New System.Drawing.Point(1, 27)
        Me.TabPage_GEOID.Name = "TabPage_GEOID"
        Me.TabPage_GEOID.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_GEOID.Size = New System.Drawing.Size(940, 302)
        Me.TabPage_GEOID.TabStop = True
        Me.TabPage_GEOID.Text = "Geoid"
        '
        'cmdGeoidtabelle_Suchen
        '
        Me.cmdGeoidtabelle_Suchen.Location = New System.Drawing.Point(654, 125)
        Me.cmdGeoidtabelle_Suchen.Name = "cmdGeoidtabelle_Suchen"
        Me.cmdGeoidtabelle_Suchen.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdGeoidtabelle_Suchen.Size = New System.Drawing.Size(104, 22)
        Me.cmdGeoidtabelle_Suchen.TabIndex = 115
        Me.cmdGeoidtabelle_Suchen.Text = "Datei suchen..."
        Me.ToolTip1.SetToolTip(Me.cmdGeoidtabelle_Suchen, "Öffnet einen Dialog zur Suche der Geoidundulationstabelle.")
        Me.cmdGeoidtabelle_Suchen.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'txtGeoidundulationsdatei
        '
        Me.txtGeoidundulationsdatei.AllowDrop = True
        Me.txtGeoidundulationsdatei.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtGeoidundulationsdatei.Location = New System.Drawing.Point(100, 125)
        Me.txtGeoidundulationsdatei.Name = "txtGeoidundulationsdatei"
        Me.txtGeoidundulationsdatei.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Black
        Me.txtGeoidundulationsdatei.Size = New System.Drawing.Size(548, 22)
        Me.txtGeoidundulationsdatei.TabIndex = 114
        Me.txtGeoidundulationsdatei.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.Location = New System.Drawing.Point(6, 128)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(79, 13)
        Me.Label88.TabIndex = 113
        Me.Label88.Text = "Tabellendatei:"
        '
        'cmdGeoidtabelle_Übertragen
        '
        Me.cmdGeoidtabelle_Übertragen.Enabled = False
        Me.cmdGeoidtabelle_Übertragen.Image = CType(resources.GetObject("cmdGeoidtabelle_Übertragen.Image"), System.Drawing.Image)
        Me.cmdGeoidtabelle_Übertragen.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdGeoidtabelle_Übertragen.Location = New System.Drawing.Point(100, 153)
        Me.cmdGeoidtabelle_Übertragen.Name = "cmdGeoidtabelle_Übertragen"
        Me.cmdGeoidtabelle_Übertragen.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdGeoidtabelle_Übertragen.Size = New System.Drawing.Size(548, 34)
        Me.cmdGeoidtabelle_Übertragen.TabIndex = 112
        Me.cmdGeoidtabelle_Übertragen.Text = "Geoidundulationstabellen auf das Gerät übertragen"
        Me.ToolTip1.SetToolTip(Me.cmdGeoidtabelle_Übertragen, "Überträgt die ausgewählte Geoidundulationstabelle auf das mobile Gerät.")
        Me.cmdGeoidtabelle_Übertragen.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Location = New System.Drawing.Point(9, 42)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(917, 62)
        Me.Label86.TabIndex = 111
        Me.Label86.Text = resources.GetString("Label86.Text")
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(6, 18)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(143, 13)
        Me.Label87.TabIndex = 110
        Me.Label87.Text = "Geoidundulationstabellen"
        '
        'cmdOK
        '
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(615, 365)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdOK.Size = New System.Drawing.Size(337, 36)
        Me.cmdOK.TabIndex = 39
        Me.cmdOK.Text = "Speichern"
        Me.cmdOK.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'cmdHoleDateien
        '
        Me.cmdHoleDateien.Enabled = False
        Me.cmdHoleDateien.Location = New System.Drawing.Point(10, 365)
        Me.cmdHoleDateien.Name = "cmdHoleDateien"
        Me.cmdHoleDateien.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdHoleDateien.Size = New System.Drawing.Size(169, 36)
        Me.cmdHoleDateien.TabIndex = 42
        Me.cmdHoleDateien.Text = "Parameter neu einlesen"
        Me.cmdHoleDateien.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 1000
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'cmdInstallieren
        '
        Me.cmdInstallieren.Enabled = False
        Me.cmdInstallieren.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInstallieren.Image = CType(resources.GetObject("cmdInstallieren.Image"), System.Drawing.Image)
        Me.cmdInstallieren.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdInstallieren.Location = New System.Drawing.Point(637, 97)
        Me.cmdInstallieren.Name = "cmdInstallieren"
        Me.cmdInstallieren.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdInstallieren.Size = New System.Drawing.Size(315, 70)
        Me.cmdInstallieren.TabIndex = 43
        Me.cmdInstallieren.Text = "  NorbeTia installieren"
        Me.ToolTip1.SetToolTip(Me.cmdInstallieren, "Installiert NorbeTia auf dem angeschlossenen Gerät. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ist der Haken ""Stand" &
        "ardpfad verwenden"" nicht gesetzt, folgt eine Abfrage des gewünschten Installatio" &
        "nsverzeichnisses.")
        Me.cmdInstallieren.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'chkInstallStandardpfad
        '
        Me.chkInstallStandardpfad.BackColor = System.Drawing.Color.Transparent
        Me.chkInstallStandardpfad.Checked = True
        Me.chkInstallStandardpfad.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInstallStandardpfad.Enabled = False
        Me.chkInstallStandardpfad.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInstallStandardpfad.Location = New System.Drawing.Point(637, 58)
        Me.chkInstallStandardpfad.Name = "chkInstallStandardpfad"
        Me.chkInstallStandardpfad.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.chkInstallStandardpfad.Size = New System.Drawing.Size(315, 17)
        Me.chkInstallStandardpfad.TabIndex = 45
        Me.chkInstallStandardpfad.Text = "Standardpfad verwenden (""Programme\..."")"
        Me.ToolTip1.SetToolTip(Me.chkInstallStandardpfad, "Falls gesetzt, wird NorbeTia im Standardverzeichnis (""Programme\GEO mobile"") insta" &
        "lliert.")
        Me.chkInstallStandardpfad.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdLizenzDateiSuchen
        '
        Me.cmdLizenzDateiSuchen.Enabled = False
        Me.cmdLizenzDateiSuchen.Location = New System.Drawing.Point(748, 124)
        Me.cmdLizenzDateiSuchen.Name = "cmdLizenzDateiSuchen"
        Me.cmdLizenzDateiSuchen.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdLizenzDateiSuchen.Size = New System.Drawing.Size(104, 22)
        Me.cmdLizenzDateiSuchen.TabIndex = 55
        Me.cmdLizenzDateiSuchen.Text = "Datei suchen..."
        Me.ToolTip1.SetToolTip(Me.cmdLizenzDateiSuchen, "Öffnet einen Dialog zur Suche der Lizenzdatei.")
        Me.cmdLizenzDateiSuchen.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdLizenzAktualisieren
        '
        Me.cmdLizenzAktualisieren.Enabled = False
        Me.cmdLizenzAktualisieren.Image = CType(resources.GetObject("cmdLizenzAktualisieren.Image"), System.Drawing.Image)
        Me.cmdLizenzAktualisieren.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.cmdLizenzAktualisieren.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLizenzAktualisieren.Location = New System.Drawing.Point(184, 160)
        Me.cmdLizenzAktualisieren.Name = "cmdLizenzAktualisieren"
        Me.cmdLizenzAktualisieren.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdLizenzAktualisieren.Size = New System.Drawing.Size(558, 47)
        Me.cmdLizenzAktualisieren.TabIndex = 56
        Me.cmdLizenzAktualisieren.Text = "Lizenz auf dem Gerät aktualisieren"
        Me.ToolTip1.SetToolTip(Me.cmdLizenzAktualisieren, "Aktualisiert die Lizenz in allen NorbeTia - Installationen auf dem Gerät.")
        Me.cmdLizenzAktualisieren.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdSoftlock
        '
        Me.cmdSoftlock.Enabled = False
        Me.cmdSoftlock.Image = CType(resources.GetObject("cmdSoftlock.Image"), System.Drawing.Image)
        Me.cmdSoftlock.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.cmdSoftlock.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdSoftlock.Location = New System.Drawing.Point(184, 26)
        Me.cmdSoftlock.Name = "cmdSoftlock"
        Me.cmdSoftlock.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdSoftlock.Size = New System.Drawing.Size(558, 47)
        Me.cmdSoftlock.TabIndex = 53
        Me.cmdSoftlock.Text = "Softlock für das Gerät erstellen"
        Me.ToolTip1.SetToolTip(Me.cmdSoftlock, "Erzeugt einen ""Softlock"" für das Gerät." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Anha" &
        "nd dieser gerätespezifischen Softlock - Dateien kann durch IXRITRA eine Lizenz er" &
        "zeugt werden.")
        Me.cmdSoftlock.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'picDevice
        '
        Me.picDevice.BackColor = System.Drawing.Color.Transparent
        Me.picDevice.BackgroundImage = CType(resources.GetObject("picDevice.BackgroundImage"), System.Drawing.Image)
        Me.picDevice.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picDevice.Location = New System.Drawing.Point(834, 5)
        Me.picDevice.Name = "picDevice"
        Me.picDevice.Size = New System.Drawing.Size(142, 86)
        Me.picDevice.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picDevice.TabIndex = 47
        Me.picDevice.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picDevice, "Verbindungsstatus")
        '
        'cmdCompactFrameworkInstallieren
        '
        Me.cmdCompactFrameworkInstallieren.Enabled = False
        Me.cmdCompactFrameworkInstallieren.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCompactFrameworkInstallieren.Location = New System.Drawing.Point(192, 97)
        Me.cmdCompactFrameworkInstallieren.Name = "cmdCompactFrameworkInstallieren"
        Me.cmdCompactFrameworkInstallieren.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdCompactFrameworkInstallieren.Size = New System.Drawing.Size(205, 32)
        Me.cmdCompactFrameworkInstallieren.TabIndex = 52
        Me.cmdCompactFrameworkInstallieren.Text = "Compact Framework 3.5 installieren"
        Me.ToolTip1.SetToolTip(Me.cmdCompactFrameworkInstallieren, "Installiert das .NET - Compact Framework auf dem angeschlossenen Gerät." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ein " &
        "installiertes Framework 3.5 wird von NorbeTia vorrausgesetzt)")
        Me.cmdCompactFrameworkInstallieren.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdCompactFramework_Meldungen_Installieren
        '
        Me.cmdCompactFramework_Meldungen_Installieren.Enabled = False
        Me.cmdCompactFramework_Meldungen_Installieren.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCompactFramework_Meldungen_Installieren.Location = New System.Drawing.Point(403, 97)
        Me.cmdCompactFramework_Meldungen_Installieren.Name = "cmdCompactFramework_Meldungen_Installieren"
        Me.cmdCompactFramework_Meldungen_Installieren.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdCompactFramework_Meldungen_Installieren.Size = New System.Drawing.Size(205, 32)
        Me.cmdCompactFramework_Meldungen_Installieren.TabIndex = 56
        Me.cmdCompactFramework_Meldungen_Installieren.Text = "CF 3.5 Meldungen installieren"
        Me.ToolTip1.SetToolTip(Me.cmdCompactFramework_Meldungen_Installieren, resources.GetString("cmdCompactFramework_Meldungen_Installieren.ToolTip"))
        Me.cmdCompactFramework_Meldungen_Installieren.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'rbWinMobile
        '
        Me.rbWinMobile.AutoSize = True
        Me.rbWinMobile.BackColor = System.Drawing.Color.Transparent
        Me.rbWinMobile.Checked = True
        Me.rbWinMobile.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbWinMobile.Location = New System.Drawing.Point(192, 35)
        Me.rbWinMobile.Name = "rbWinMobile"
        Me.rbWinMobile.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.rbWinMobile.Size = New System.Drawing.Size(109, 19)
        Me.rbWinMobile.TabIndex = 60
        Me.rbWinMobile.TabStop = True
        Me.rbWinMobile.Text = "Windows Mobile"
        Me.ToolTip1.SetToolTip(Me.rbWinMobile, "Erkennungsmerkmale:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """Heute"" - Bildschirm als Startoberfläche, keine vollwertige Taskle" &
        "iste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "z.B. Allegro MX " &
        "/ MESA")
        Me.rbWinMobile.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'rbWinCE
        '
        Me.rbWinCE.AutoSize = True
        Me.rbWinCE.BackColor = System.Drawing.Color.Transparent
        Me.rbWinCE.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbWinCE.Location = New System.Drawing.Point(192, 58)
        Me.rbWinCE.Name = "rbWinCE"
        Me.rbWinCE.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.rbWinCE.Size = New System.Drawing.Size(86, 19)
        Me.rbWinCE.TabIndex = 61
        Me.rbWinCE.Text = "Windows CE"
        Me.ToolTip1.SetToolTip(Me.rbWinCE, "Erkennungsmerkmale:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ähnelt einem PC-Windows, d.h. ""Desktop"" mit Icons als Startoberf" &
        "läche inkl. einer vollwertigen Taskleiste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "z.B. LEIC" &
        "A CS15")
        Me.rbWinCE.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdLöschen
        '
        Me.cmdLöschen.Enabled = False
        Me.cmdLöschen.Image = CType(resources.GetObject("cmdLöschen.Image"), System.Drawing.Image)
        Me.cmdLöschen.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLöschen.Location = New System.Drawing.Point(357, 365)
        Me.cmdLöschen.Name = "cmdLöschen"
        Me.cmdLöschen.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdLöschen.Size = New System.Drawing.Size(80, 36)
        Me.cmdLöschen.TabIndex = 59
        Me.ToolTip1.SetToolTip(Me.cmdLöschen, "Löscht die gewählten Zeilen.")
        Me.cmdLöschen.Visible = False
        Me.cmdLöschen.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdHoch
        '
        Me.cmdHoch.Enabled = False
        Me.cmdHoch.Image = CType(resources.GetObject("cmdHoch.Image"), System.Drawing.Image)
        Me.cmdHoch.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdHoch.Location = New System.Drawing.Point(271, 365)
        Me.cmdHoch.Name = "cmdHoch"
        Me.cmdHoch.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdHoch.Size = New System.Drawing.Size(80, 36)
        Me.cmdHoch.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.cmdHoch, "Verschiebt die gewählte Zeile nach oben.")
        Me.cmdHoch.Visible = False
        Me.cmdHoch.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdRunter
        '
        Me.cmdRunter.Enabled = False
        Me.cmdRunter.Image = CType(resources.GetObject("cmdRunter.Image"), System.Drawing.Image)
        Me.cmdRunter.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdRunter.Location = New System.Drawing.Point(185, 365)
        Me.cmdRunter.Name = "cmdRunter"
        Me.cmdRunter.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdRunter.Size = New System.Drawing.Size(80, 36)
        Me.cmdRunter.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.cmdRunter, "Verschiebt die gewählte Zeile nach unten.")
        Me.cmdRunter.Visible = False
        Me.cmdRunter.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdImport
        '
        Me.cmdImport.Location = New System.Drawing.Point(443, 365)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdImport.Size = New System.Drawing.Size(80, 36)
        Me.cmdImport.TabIndex = 60
        Me.cmdImport.Text = "Import"
        Me.ToolTip1.SetToolTip(Me.cmdImport, "Öffnet ein Fenster zur Auswahl einer Importdatei. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Unter" &
        "stützte Formate:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Geo8 - XML" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Geoint 4 - PAR" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- txt / csv")
        Me.cmdImport.Visible = False
        Me.cmdImport.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(529, 365)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdExport.Size = New System.Drawing.Size(80, 36)
        Me.cmdExport.TabIndex = 61
        Me.cmdExport.Text = "Export"
        Me.ToolTip1.SetToolTip(Me.cmdExport, "Öffnet ein Fenster zur Auswahl einer Exportdatei. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Unte" &
        "rstützte Formate:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Geo8 - XML" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- txt / csv")
        Me.cmdExport.Visible = False
        Me.cmdExport.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdHandbuch
        '
        Me.cmdHandbuch.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHandbuch.Image = CType(resources.GetObject("cmdHandbuch.Image"), System.Drawing.Image)
        Me.cmdHandbuch.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdHandbuch.Location = New System.Drawing.Point(327, 77)
        Me.cmdHandbuch.Name = "cmdHandbuch"
        Me.cmdHandbuch.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdHandbuch.Size = New System.Drawing.Size(160, 30)
        Me.cmdHandbuch.TabIndex = 66
        Me.cmdHandbuch.Text = "Handbücher (online)"
        Me.ToolTip1.SetToolTip(Me.cmdHandbuch, "Öffnet den Downloadbereich von NorbeTia auf www.ixritra.example, in welchem Sie die j" &
        "eweils aktuellsten Handbücher herunterladen können.")
        Me.cmdHandbuch.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdUpdate_Download
        '
        Me.cmdUpdate_Download.Enabled = False
        Me.cmdUpdate_Download.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdate_Download.Image = CType(resources.GetObject("cmdUpdate_Download.Image"), System.Drawing.Image)
        Me.cmdUpdate_Download.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdUpdate_Download.Location = New System.Drawing.Point(327, 5)
        Me.cmdUpdate_Download.Name = "cmdUpdate_Download"
        Me.cmdUpdate_Download.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdUpdate_Download.Size = New System.Drawing.Size(501, 30)
        Me.cmdUpdate_Download.TabIndex = 67
        Me.cmdUpdate_Download.Text = "  Update auf Version 12.7.31.1 herunterladen"
        Me.ToolTip1.SetToolTip(Me.cmdUpdate_Download, "Lädt das aktuellste verfügbare Update herunter.")
        Me.cmdUpdate_Download.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdÄnderungsliste
        '
        Me.cmdÄnderungsliste.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdÄnderungsliste.Image = CType(resources.GetObject("cmdÄnderungsliste.Image"), System.Drawing.Image)
        Me.cmdÄnderungsliste.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdÄnderungsliste.Location = New System.Drawing.Point(327, 41)
        Me.cmdÄnderungsliste.Name = "cmdÄnderungsliste"
        Me.cmdÄnderungsliste.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdÄnderungsliste.Size = New System.Drawing.Size(501, 30)
        Me.cmdÄnderungsliste.TabIndex = 68
        Me.cmdÄnderungsliste.Text = "   Liste der aktuellen Änderungen anzeigen"
        Me.ToolTip1.SetToolTip(Me.cmdÄnderungsliste, "Zeigt die Liste der aktuellen Änderungen aus dem Internet an.")
        Me.cmdÄnderungsliste.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdFernwartung
        '
        Me.cmdFernwartung.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFernwartung.Image = CType(resources.GetObject("cmdFernwartung.Image"), System.Drawing.Image)
        Me.cmdFernwartung.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdFernwartung.Location = New System.Drawing.Point(493, 77)
        Me.cmdFernwartung.Name = "cmdFernwartung"
        Me.cmdFernwartung.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdFernwartung.Size = New System.Drawing.Size(169, 30)
        Me.cmdFernwartung.TabIndex = 69
        Me.cmdFernwartung.Text = " Fernwartung"
        Me.ToolTip1.SetToolTip(Me.cmdFernwartung, "Startet das Fernwartungsprogramm ""Teamviewer"":" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Hierüber be" &
        "steht die Möglichkeit, bei Fragen oder Problemen den IXRITRA-Support mit auf Ihr" &
        "en Rechner schauen zu lassen.")
        Me.cmdFernwartung.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdGerätebildschirm
        '
        Me.cmdGerätebildschirm.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGerätebildschirm.Image = CType(resources.GetObject("cmdGerätebildschirm.Image"), System.Drawing.Image)
        Me.cmdGerätebildschirm.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdGerätebildschirm.Location = New System.Drawing.Point(668, 77)
        Me.cmdGerätebildschirm.Name = "cmdGerätebildschirm"
        Me.cmdGerätebildschirm.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdGerätebildschirm.Size = New System.Drawing.Size(160, 30)
        Me.cmdGerätebildschirm.TabIndex = 70
        Me.cmdGerätebildschirm.Text = "  MyMobiler"
        Me.ToolTip1.SetToolTip(Me.cmdGerätebildschirm, "Öffnet das Programm ""MyMobiler""." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Hierm" &
        "it können Sie den Bildschirm des mobilen Gerätes auf dem PC-Bildschirm anzeigen " &
        "lassen.")
        Me.cmdGerätebildschirm.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdWindowsMobile_TodayScreen_Verknüpfung
        '
        Me.cmdWindowsMobile_TodayScreen_Verknüpfung.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWindowsMobile_TodayScreen_Verknüpfung.Location = New System.Drawing.Point(192, 135)
        Me.cmdWindowsMobile_TodayScreen_Verknüpfung.Name = "cmdWindowsMobile_TodayScreen_Verknüpfung"
        Me.cmdWindowsMobile_TodayScreen_Verknüpfung.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdWindowsMobile_TodayScreen_Verknüpfung.Size = New System.Drawing.Size(416, 32)
        Me.cmdWindowsMobile_TodayScreen_Verknüpfung.TabIndex = 64
        Me.cmdWindowsMobile_TodayScreen_Verknüpfung.Text = "Windows Mobile: Desktopverknüpfung einrichten"
        Me.ToolTip1.SetToolTip(Me.cmdWindowsMobile_TodayScreen_Verknüpfung, resources.GetString("cmdWindowsMobile_TodayScreen_Verknüpfung.ToolTip"))
        Me.cmdWindowsMobile_TodayScreen_Verknüpfung.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdDatenaustauschExport
        '
        Me.cmdDatenaustauschExport.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDatenaustauschExport.Image = CType(resources.GetObject("cmdDatenaustauschExport.Image"), System.Drawing.Image)
        Me.cmdDatenaustauschExport.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.cmdDatenaustauschExport.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdDatenaustauschExport.ImageVerticalAlignment = Janus.Windows.EditControls.ImageVerticalAlignment.Bottom
        Me.cmdDatenaustauschExport.Location = New System.Drawing.Point(189, 104)
        Me.cmdDatenaustauschExport.Name = "cmdDatenaustauschExport"
        Me.cmdDatenaustauschExport.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdDatenaustauschExport.Size = New System.Drawing.Size(272, 185)
        Me.cmdDatenaustauschExport.TabIndex = 67
        Me.cmdDatenaustauschExport.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Einstellungen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sichern"
        Me.ToolTip1.SetToolTip(Me.cmdDatenaustauschExport, "Exportiert sämtliche Einstellungen in eine ZIP-Datei.")
        Me.cmdDatenaustauschExport.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdDatenaustauschImport
        '
        Me.cmdDatenaustauschImport.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDatenaustauschImport.Image = CType(resources.GetObject("cmdDatenaustauschImport.Image"), System.Drawing.Image)
        Me.cmdDatenaustauschImport.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.cmdDatenaustauschImport.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdDatenaustauschImport.ImageVerticalAlignment = Janus.Windows.EditControls.ImageVerticalAlignment.Bottom
        Me.cmdDatenaustauschImport.Location = New System.Drawing.Point(513, 104)
        Me.cmdDatenaustauschImport.Name = "cmdDatenaustauschImport"
        Me.cmdDatenaustauschImport.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdDatenaustauschImport.Size = New System.Drawing.Size(272, 185)
        Me.cmdDatenaustauschImport.TabIndex = 68
        Me.cmdDatenaustauschImport.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Einstellungen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "importieren"
        Me.ToolTip1.SetToolTip(Me.cmdDatenaustauschImport, "Importiert sämtliche Einstellungen aus einer ZIP-Datei.")
        Me.cmdDatenaustauschImport.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdFirewallKonfigurierenTABLET
        '
        Me.cmdFirewallKonfigurierenTABLET.Image = CType(resources.GetObject("cmdFirewallKonfigurierenTABLET.Image"), System.Drawing.Image)
        Me.cmdFirewallKonfigurierenTABLET.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.cmdFirewallKonfigurierenTABLET.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdFirewallKonfigurierenTABLET.Location = New System.Drawing.Point(184, 37)
        Me.cmdFirewallKonfigurierenTABLET.Name = "cmdFirewallKonfigurierenTABLET"
        Me.cmdFirewallKonfigurierenTABLET.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdFirewallKonfigurierenTABLET.Size = New System.Drawing.Size(558, 47)
        Me.cmdFirewallKonfigurierenTABLET.TabIndex = 59
        Me.cmdFirewallKonfigurierenTABLET.Text = "Windows-Firewall für den Datenaustausch mit GEO8 konfigurieren"
        Me.ToolTip1.SetToolTip(Me.cmdFirewallKonfigurierenTABLET, resources.GetString("cmdFirewallKonfigurierenTABLET.ToolTip"))
        Me.cmdFirewallKonfigurierenTABLET.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdBrimetoSDKInstallierenTABLET
        '
        Me.cmdBrimetoSDKInstallierenTABLET.Image = CType(resources.GetObject("cmdBrimetoSDKInstallierenTABLET.Image"), System.Drawing.Image)
        Me.cmdBrimetoSDKInstallierenTABLET.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.cmdBrimetoSDKInstallierenTABLET.ImageSize = New System.Drawing.Size(32, 24)
        Me.cmdBrimetoSDKInstallierenTABLET.Location = New System.Drawing.Point(184, 90)
        Me.cmdBrimetoSDKInstallierenTABLET.Name = "cmdBrimetoSDKInstallierenTABLET"
        Me.cmdBrimetoSDKInstallierenTABLET.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdBrimetoSDKInstallierenTABLET.Size = New System.Drawing.Size(558, 47)
        Me.cmdBrimetoSDKInstallierenTABLET.TabIndex = 60
        Me.cmdBrimetoSDKInstallierenTABLET.Text = "Brimeto SDK installieren / freischalten"
        Me.ToolTip1.SetToolTip(Me.cmdBrimetoSDKInstallierenTABLET, resources.GetString("cmdBrimetoSDKInstallierenTABLET.ToolTip"))
        Me.cmdBrimetoSDKInstallierenTABLET.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(16, 15)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(151, 13)
        Me.Label26.TabIndex = 44
        Me.Label26.Text = "Installation (mobiles Gerät):"
        '
        'TabControl2
        '
        Me.TabControl2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl2.ItemSize = New System.Drawing.Size(0, 24)
        Me.TabControl2.Location = New System.Drawing.Point(8, 116)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.TabControl2.Size = New System.Drawing.Size(968, 435)
        Me.TabControl2.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl2.TabIndex = 45
        Me.TabControl2.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.Tab_Installation, Me.Tab_Lizenz, Me.Tab_Einrichtung, Me.Tab_Datenaustausch})
        Me.TabControl2.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2010
        '
        'Tab_Installation
        '
        Me.Tab_Installation.Controls.Add(Me.cmdInstallieren)
        Me.Tab_Installation.Controls.Add(Me.cmdWindowsMobile_TodayScreen_Verknüpfung)
        Me.Tab_Installation.Controls.Add(Me.lbWinCE_Beispiel)
        Me.Tab_Installation.Controls.Add(Me.lbWinMobile_Beispiel)
        Me.Tab_Installation.Controls.Add(Me.rbWinCE)
        Me.Tab_Installation.Controls.Add(Me.rbWinMobile)
        Me.Tab_Installation.Controls.Add(Me.cmdCompactFramework_Meldungen_Installieren)
        Me.Tab_Installation.Controls.Add(Me.lbTrennerInstallation)
        Me.Tab_Installation.Controls.Add(Me.lbBetriebssystem)
        Me.Tab_Installation.Controls.Add(Me.cmdCompactFrameworkInstallieren)
        Me.Tab_Installation.Controls.Add(Me.Label3)
        Me.Tab_Installation.Controls.Add(Me.Label1)
        Me.Tab_Installation.Controls.Add(Me.lvInstallationen)
        Me.Tab_Installation.Controls.Add(Me.chkInstallStandardpfad)
        Me.Tab_Installation.Controls.Add(Me.Label26)
        Me.Tab_Installation.Location = New System.Drawing.Point(1, 27)
        Me.Tab_Installation.Name = "Tab_Installation"
        Me.Tab_Installation.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Installation.Size = New System.Drawing.Size(966, 407)
        Me.Tab_Installation.TabStop = True
        Me.Tab_Installation.Text = "Installation / Update                    "
        '
        'lbWinCE_Beispiel
        '
        Me.lbWinCE_Beispiel.AutoSize = True
        Me.lbWinCE_Beispiel.BackColor = System.Drawing.Color.Transparent
        Me.lbWinCE_Beispiel.Enabled = False
        Me.lbWinCE_Beispiel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbWinCE_Beispiel.Location = New System.Drawing.Point(311, 60)
        Me.lbWinCE_Beispiel.Name = "lbWinCE_Beispiel"
        Me.lbWinCE_Beispiel.Size = New System.Drawing.Size(86, 13)
        Me.lbWinCE_Beispiel.TabIndex = 63
        Me.lbWinCE_Beispiel.Text = "(z.B. Alrinor CS15)"
        '
        'lbWinMobile_Beispiel
        '
        Me.lbWinMobile_Beispiel.AutoSize = True
        Me.lbWinMobile_Beispiel.BackColor = System.Drawing.Color.Transparent
        Me.lbWinMobile_Beispiel.Enabled = False
        Me.lbWinMobile_Beispiel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbWinMobile_Beispiel.Location = New System.Drawing.Point(311, 37)
        Me.lbWinMobile_Beispiel.Name = "lbWinMobile_Beispiel"
        Me.lbWinMobile_Beispiel.Size = New System.Drawing.Size(177, 13)
        Me.lbWinMobile_Beispiel.TabIndex = 62
        Me.lbWinMobile_Beispiel.Text = "(z.B. Allegro MX / Spectra Ranger)"
        '
        'lbTrennerInstallation
        '
        Me.lbTrennerInstallation.BackColor = System.Drawing.Color.Black
        Me.lbTrennerInstallation.Location = New System.Drawing.Point(620, 0)
        Me.lbTrennerInstallation.Name = "lbTrennerInstallation"
        Me.lbTrennerInstallation.Size = New System.Drawing.Size(1, 180)
        Me.lbTrennerInstallation.TabIndex = 55
        '
        'lbBetriebssystem
        '
        Me.lbBetriebssystem.AutoSize = True
        Me.lbBetriebssystem.BackColor = System.Drawing.Color.Transparent
        Me.lbBetriebssystem.Enabled = False
        Me.lbBetriebssystem.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBetriebssystem.Location = New System.Drawing.Point(98, 37)
        Me.lbBetriebssystem.Name = "lbBetriebssystem"
        Me.lbBetriebssystem.Size = New System.Drawing.Size(85, 13)
        Me.lbBetriebssystem.TabIndex = 54
        Me.lbBetriebssystem.Text = "Betriebssystem:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(6, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(946, 1)
        Me.Label3.TabIndex = 51
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(37, 203)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 13)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Update (mobiles Gerät):"
        '
        'lvInstallationen
        '
        Me.lvInstallationen.BackColor = System.Drawing.SystemColors.Window
        Me.lvInstallationen.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvInstallationen.Enabled = False
        Me.lvInstallationen.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvInstallationen.FullRowSelect = True
        Me.lvInstallationen.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvInstallationen.HideSelection = False
        Me.lvInstallationen.Location = New System.Drawing.Point(184, 203)
        Me.lvInstallationen.MultiSelect = False
        Me.lvInstallationen.Name = "lvInstallationen"
        Me.lvInstallationen.OwnerDraw = True
        Me.lvInstallationen.Size = New System.Drawing.Size(768, 172)
        Me.lvInstallationen.TabIndex = 49
        Me.lvInstallationen.UseCompatibleStateImageBehavior = False
        Me.lvInstallationen.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Verzeichnis"
        Me.ColumnHeader1.Width = 370
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "installierte Version"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 155
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Update"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 220
        '
        'Tab_Lizenz
        '
        Me.Tab_Lizenz.Controls.Add(Me.pnlTABLET)
        Me.Tab_Lizenz.Controls.Add(Me.cmdLizenzDateiSuchen)
        Me.Tab_Lizenz.Controls.Add(Me.txtLizenzdatei)
        Me.Tab_Lizenz.Controls.Add(Me.Label29)
        Me.Tab_Lizenz.Controls.Add(Me.cmdLizenzAktualisieren)
        Me.Tab_Lizenz.Controls.Add(Me.Label28)
        Me.Tab_Lizenz.Controls.Add(Me.Label5)
        Me.Tab_Lizenz.Controls.Add(Me.cmdSoftlock)
        Me.Tab_Lizenz.Location = New System.Drawing.Point(1, 27)
        Me.Tab_Lizenz.Name = "Tab_Lizenz"
        Me.Tab_Lizenz.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Lizenz.Size = New System.Drawing.Size(966, 407)
        Me.Tab_Lizenz.TabStop = True
        Me.Tab_Lizenz.Text = "Lizenz                                   "
        '
        'pnlTABLET
        '
        Me.pnlTABLET.BackColor = System.Drawing.Color.Transparent
        Me.pnlTABLET.Controls.Add(Me.cmdBrimetoSDKInstallierenTABLET)
        Me.pnlTABLET.Controls.Add(Me.cmdFirewallKonfigurierenTABLET)
        Me.pnlTABLET.Controls.Add(Me.Label97)
        Me.pnlTABLET.Controls.Add(Me.Label85)
        Me.pnlTABLET.Location = New System.Drawing.Point(0, 220)
        Me.pnlTABLET.Name = "pnlTABLET"
        Me.pnlTABLET.Size = New System.Drawing.Size(967, 150)
        Me.pnlTABLET.TabIndex = 58
        Me.pnlTABLET.Visible = False
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.BackColor = System.Drawing.Color.Transparent
        Me.Label97.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.Location = New System.Drawing.Point(123, 37)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(60, 13)
        Me.Label97.TabIndex = 58
        Me.Label97.Text = "Sonstiges:"
        '
        'Label85
        '
        Me.Label85.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label85.BackColor = System.Drawing.Color.Black
        Me.Label85.Location = New System.Drawing.Point(6, 14)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(956, 1)
        Me.Label85.TabIndex = 56
        '
        'txtLizenzdatei
        '
        Me.txtLizenzdatei.AllowDrop = True
        Me.txtLizenzdatei.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtLizenzdatei.Location = New System.Drawing.Point(184, 124)
        Me.txtLizenzdatei.Name = "txtLizenzdatei"
        Me.txtLizenzdatei.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Black
        Me.txtLizenzdatei.Size = New System.Drawing.Size(558, 22)
        Me.txtLizenzdatei.TabIndex = 54
        Me.txtLizenzdatei.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        '
    End Sub

#End Region

End Class
