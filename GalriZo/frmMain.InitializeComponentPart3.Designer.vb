Partial Class frmMain
  Inherits System.Windows.Forms.Form

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponentPart3()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
    Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem19 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem20 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem17 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem18 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem21 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem14 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem15 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UIComboBoxItem16 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Me.chkGPS_Antennenhöhe_Fix.Location = New System.Drawing.Point(305, 117)
    Me.chkGPS_Antennenhöhe_Fix.Name = "chkGPS_Antennenhöhe_Fix"
    Me.chkGPS_Antennenhöhe_Fix.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.chkGPS_Antennenhöhe_Fix.Size = New System.Drawing.Size(286, 19)
    Me.chkGPS_Antennenhöhe_Fix.TabIndex = 166
    Me.chkGPS_Antennenhöhe_Fix.Text = "fixe Antennenhöhe (= im Programm unveränderbar)"
    Me.ToolTip1.SetToolTip(Me.chkGPS_Antennenhöhe_Fix, "Falls aktiviert, kann die Antennenhöhe in NorbeTia nicht mehr verändert werden u" & _
        "nd steht immer auf dem" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "hier festgelegten Wert." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: aus")
    Me.chkGPS_Antennenhöhe_Fix.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label27
    Me.Label27.AutoSize = True
    Me.Label27.BackColor = System.Drawing.Color.Transparent
    Me.Label27.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label27.Location = New System.Drawing.Point(302, 96)
    Me.Label27.Name = "Label27"
    Me.Label27.Size = New System.Drawing.Size(128, 13)
    Me.Label27.TabIndex = 165
    Me.Label27.Text = "GNSS - Antennenhöhe:"
    'cmbGPS_DefaultGST
    Me.cmbGPS_DefaultGST.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cmbGPS_DefaultGST.Location = New System.Drawing.Point(145, 140)
    Me.cmbGPS_DefaultGST.Name = "cmbGPS_DefaultGST"
    Me.cmbGPS_DefaultGST.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.cmbGPS_DefaultGST.Size = New System.Drawing.Size(111, 22)
    Me.cmbGPS_DefaultGST.TabIndex = 164
    Me.ToolTip1.SetToolTip(Me.cmbGPS_DefaultGST, resources.GetString("cmbGPS_DefaultGST.ToolTip"))
    Me.cmbGPS_DefaultGST.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label79
    Me.Label79.AutoSize = True
    Me.Label79.BackColor = System.Drawing.Color.Transparent
    Me.Label79.Location = New System.Drawing.Point(66, 143)
    Me.Label79.Name = "Label79"
    Me.Label79.Size = New System.Drawing.Size(72, 13)
    Me.Label79.TabIndex = 163
    Me.Label79.Text = "Default-GST:"
    'chkAbsteckung_PNR_ZuschlagAbfragen
    Me.chkAbsteckung_PNR_ZuschlagAbfragen.AutoSize = True
    Me.chkAbsteckung_PNR_ZuschlagAbfragen.BackColor = System.Drawing.Color.Transparent
    Me.chkAbsteckung_PNR_ZuschlagAbfragen.Checked = True
    Me.chkAbsteckung_PNR_ZuschlagAbfragen.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkAbsteckung_PNR_ZuschlagAbfragen.Location = New System.Drawing.Point(821, 169)
    Me.chkAbsteckung_PNR_ZuschlagAbfragen.Name = "chkAbsteckung_PNR_ZuschlagAbfragen"
    Me.chkAbsteckung_PNR_ZuschlagAbfragen.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.chkAbsteckung_PNR_ZuschlagAbfragen.Size = New System.Drawing.Size(102, 19)
    Me.chkAbsteckung_PNR_ZuschlagAbfragen.TabIndex = 162
    Me.chkAbsteckung_PNR_ZuschlagAbfragen.Text = "immer abfragen"
    Me.ToolTip1.SetToolTip(Me.chkAbsteckung_PNR_ZuschlagAbfragen, resources.GetString("chkAbsteckung_PNR_ZuschlagAbfragen.ToolTip"))
    Me.chkAbsteckung_PNR_ZuschlagAbfragen.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label75
    Me.Label75.AutoSize = True
    Me.Label75.BackColor = System.Drawing.Color.Transparent
    Me.Label75.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label75.Location = New System.Drawing.Point(592, 8)
    Me.Label75.Name = "Label75"
    Me.Label75.Size = New System.Drawing.Size(197, 13)
    Me.Label75.TabIndex = 155
    Me.Label75.Text = "Fotoqualität (JPEG-Komprimierung):"
    'Label44
    Me.Label44.AutoSize = True
    Me.Label44.BackColor = System.Drawing.Color.Transparent
    Me.Label44.Location = New System.Drawing.Point(206, 223)
    Me.Label44.Name = "Label44"
    Me.Label44.Size = New System.Drawing.Size(28, 13)
    Me.Label44.TabIndex = 154
    Me.Label44.Text = "Sek."
    'Label71
    Me.Label71.AutoSize = True
    Me.Label71.BackColor = System.Drawing.Color.Transparent
    Me.Label71.Location = New System.Drawing.Point(12, 225)
    Me.Label71.Name = "Label71"
    Me.Label71.Size = New System.Drawing.Size(127, 13)
    Me.Label71.TabIndex = 153
    Me.Label71.Text = "Messungsverzögerung:"
    'txtGPS_Messung_Messungsverzögerung
    Me.txtGPS_Messung_Messungsverzögerung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtGPS_Messung_Messungsverzögerung.DecimalPlaces = 1
    Me.txtGPS_Messung_Messungsverzögerung.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
    Me.txtGPS_Messung_Messungsverzögerung.Location = New System.Drawing.Point(145, 221)
    Me.txtGPS_Messung_Messungsverzögerung.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
    Me.txtGPS_Messung_Messungsverzögerung.Name = "txtGPS_Messung_Messungsverzögerung"
    Me.txtGPS_Messung_Messungsverzögerung.Size = New System.Drawing.Size(55, 22)
    Me.txtGPS_Messung_Messungsverzögerung.TabIndex = 152
    'cmbEMessung_Winkel
    Me.cmbEMessung_Winkel.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    UIComboBoxItem1.FormatStyle.Alpha = 0
    UIComboBoxItem1.IsSeparator = False
    UIComboBoxItem1.Text = "Hz übernehmen"
    UIComboBoxItem1.Value = "Hz übernehmen"
    UIComboBoxItem10.FormatStyle.Alpha = 0
    UIComboBoxItem10.IsSeparator = False
    UIComboBoxItem10.Text = "Hz + V übernehmen"
    UIComboBoxItem10.Value = "Hz + V übernehmen"
    Me.cmbEMessung_Winkel.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem10})
    Me.cmbEMessung_Winkel.Location = New System.Drawing.Point(760, 249)
    Me.cmbEMessung_Winkel.Name = "cmbEMessung_Winkel"
    Me.cmbEMessung_Winkel.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.cmbEMessung_Winkel.Size = New System.Drawing.Size(160, 22)
    Me.cmbEMessung_Winkel.TabIndex = 151
    Me.ToolTip1.SetToolTip(Me.cmbEMessung_Winkel, "Legen Sie hier fest, welche Winkel aus einer E-Messung übernommen werden sollen." & _
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: ""Hz übernehmen""")
    Me.cmbEMessung_Winkel.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label118
    Me.Label118.AutoSize = True
    Me.Label118.BackColor = System.Drawing.Color.Transparent
    Me.Label118.Location = New System.Drawing.Point(651, 254)
    Me.Label118.Name = "Label118"
    Me.Label118.Size = New System.Drawing.Size(103, 13)
    Me.Label118.TabIndex = 150
    Me.Label118.Text = "E-Messung (polar):"
    'Label116
    Me.Label116.AutoSize = True
    Me.Label116.BackColor = System.Drawing.Color.Transparent
    Me.Label116.Location = New System.Drawing.Point(539, 62)
    Me.Label116.Name = "Label116"
    Me.Label116.Size = New System.Drawing.Size(16, 13)
    Me.Label116.TabIndex = 149
    Me.Label116.Text = "m"
    'Label117
    Me.Label117.AutoSize = True
    Me.Label117.BackColor = System.Drawing.Color.Transparent
    Me.Label117.Location = New System.Drawing.Point(303, 62)
    Me.Label117.Name = "Label117"
    Me.Label117.Size = New System.Drawing.Size(169, 13)
    Me.Label117.TabIndex = 148
    Me.Label117.Text = "Grenzwert Einzelmessung im Ø:"
    'txtGPS_Einzelmessung_im_Durchmesser
    Me.txtGPS_Einzelmessung_im_Durchmesser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtGPS_Einzelmessung_im_Durchmesser.DecimalPlaces = 3
    Me.txtGPS_Einzelmessung_im_Durchmesser.Increment = New Decimal(New Integer() {5, 0, 0, 196608})
    Me.txtGPS_Einzelmessung_im_Durchmesser.Location = New System.Drawing.Point(478, 57)
    Me.txtGPS_Einzelmessung_im_Durchmesser.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
    Me.txtGPS_Einzelmessung_im_Durchmesser.Name = "txtGPS_Einzelmessung_im_Durchmesser"
    Me.txtGPS_Einzelmessung_im_Durchmesser.Size = New System.Drawing.Size(55, 22)
    Me.txtGPS_Einzelmessung_im_Durchmesser.TabIndex = 147
    'Label115
    Me.Label115.AutoSize = True
    Me.Label115.BackColor = System.Drawing.Color.Transparent
    Me.Label115.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label115.Location = New System.Drawing.Point(303, 8)
    Me.Label115.Name = "Label115"
    Me.Label115.Size = New System.Drawing.Size(123, 13)
    Me.Label115.TabIndex = 146
    Me.Label115.Text = "GNSS - Nachmessung:"
    'Label111
    Me.Label111.AutoSize = True
    Me.Label111.BackColor = System.Drawing.Color.Transparent
    Me.Label111.Location = New System.Drawing.Point(333, 32)
    Me.Label111.Name = "Label111"
    Me.Label111.Size = New System.Drawing.Size(139, 13)
    Me.Label111.TabIndex = 145
    Me.Label111.Text = "max. Nachmessungsläufe:"
    'txtGPS_Nachmessung_Anzahl
    Me.txtGPS_Nachmessung_Anzahl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtGPS_Nachmessung_Anzahl.Location = New System.Drawing.Point(478, 30)
    Me.txtGPS_Nachmessung_Anzahl.Name = "txtGPS_Nachmessung_Anzahl"
    Me.txtGPS_Nachmessung_Anzahl.Size = New System.Drawing.Size(55, 22)
    Me.txtGPS_Nachmessung_Anzahl.TabIndex = 144
    Me.txtGPS_Nachmessung_Anzahl.Value = New Decimal(New Integer() {3, 0, 0, 0})
    'Label55
    Me.Label55.AutoSize = True
    Me.Label55.BackColor = System.Drawing.Color.Transparent
    Me.Label55.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label55.Location = New System.Drawing.Point(592, 238)
    Me.Label55.Name = "Label55"
    Me.Label55.Size = New System.Drawing.Size(60, 13)
    Me.Label55.TabIndex = 141
    Me.Label55.Text = "Sonstiges:"
    'txtAbsteckung_PNR_Zuschlag
    Me.txtAbsteckung_PNR_Zuschlag.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
    Me.txtAbsteckung_PNR_Zuschlag.Location = New System.Drawing.Point(760, 168)
    Me.txtAbsteckung_PNR_Zuschlag.MaxLength = 16
    Me.txtAbsteckung_PNR_Zuschlag.Name = "txtAbsteckung_PNR_Zuschlag"
    Me.txtAbsteckung_PNR_Zuschlag.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Gray
    Me.txtAbsteckung_PNR_Zuschlag.Size = New System.Drawing.Size(55, 22)
    Me.txtAbsteckung_PNR_Zuschlag.TabIndex = 138
    Me.txtAbsteckung_PNR_Zuschlag.Text = "0"
    Me.ToolTip1.SetToolTip(Me.txtAbsteckung_PNR_Zuschlag, resources.GetString("txtAbsteckung_PNR_Zuschlag.ToolTip"))
    Me.txtAbsteckung_PNR_Zuschlag.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    'Label51
    Me.Label51.AutoSize = True
    Me.Label51.BackColor = System.Drawing.Color.Transparent
    Me.Label51.Location = New System.Drawing.Point(620, 173)
    Me.Label51.Name = "Label51"
    Me.Label51.Size = New System.Drawing.Size(134, 13)
    Me.Label51.TabIndex = 137
    Me.Label51.Text = "Punktnummernzuschlag:"
    'Label52
    Me.Label52.AutoSize = True
    Me.Label52.BackColor = System.Drawing.Color.Transparent
    Me.Label52.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label52.Location = New System.Drawing.Point(592, 151)
    Me.Label52.Name = "Label52"
    Me.Label52.Size = New System.Drawing.Size(72, 13)
    Me.Label52.TabIndex = 136
    Me.Label52.Text = "Absteckung:"
    'Label48
    Me.Label48.AutoSize = True
    Me.Label48.BackColor = System.Drawing.Color.Transparent
    Me.Label48.Location = New System.Drawing.Point(206, 256)
    Me.Label48.Name = "Label48"
    Me.Label48.Size = New System.Drawing.Size(101, 13)
    Me.Label48.TabIndex = 135
    Me.Label48.Text = "Epochen beenden"
    'txtGPS_Messung_automatisch_beenden_Epochen
    Me.txtGPS_Messung_automatisch_beenden_Epochen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtGPS_Messung_automatisch_beenden_Epochen.Location = New System.Drawing.Point(145, 249)
    Me.txtGPS_Messung_automatisch_beenden_Epochen.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
    Me.txtGPS_Messung_automatisch_beenden_Epochen.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtGPS_Messung_automatisch_beenden_Epochen.Name = "txtGPS_Messung_automatisch_beenden_Epochen"
    Me.txtGPS_Messung_automatisch_beenden_Epochen.Size = New System.Drawing.Size(55, 22)
    Me.txtGPS_Messung_automatisch_beenden_Epochen.TabIndex = 134
    Me.ToolTip1.SetToolTip(Me.txtGPS_Messung_automatisch_beenden_Epochen, "Default: 15")
    Me.txtGPS_Messung_automatisch_beenden_Epochen.Value = New Decimal(New Integer() {15, 0, 0, 0})
    'chkGPS_Messung_automatisch_beenden
    Me.chkGPS_Messung_automatisch_beenden.AutoSize = True
    Me.chkGPS_Messung_automatisch_beenden.BackColor = System.Drawing.Color.Transparent
    Me.chkGPS_Messung_automatisch_beenden.Checked = True
    Me.chkGPS_Messung_automatisch_beenden.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkGPS_Messung_automatisch_beenden.Location = New System.Drawing.Point(36, 250)
    Me.chkGPS_Messung_automatisch_beenden.Name = "chkGPS_Messung_automatisch_beenden"
    Me.chkGPS_Messung_automatisch_beenden.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.chkGPS_Messung_automatisch_beenden.Size = New System.Drawing.Size(96, 19)
    Me.chkGPS_Messung_automatisch_beenden.TabIndex = 133
    Me.chkGPS_Messung_automatisch_beenden.Text = "Messung nach"
    Me.ToolTip1.SetToolTip(Me.chkGPS_Messung_automatisch_beenden, "Falls angehakt, wird die Messung automatisch nach der hier eingestellten Anzahl a" & _
        "n Epochen abgeschlossen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: an")
    Me.chkGPS_Messung_automatisch_beenden.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'chkKanal_FehlerVerteilen
    Me.chkKanal_FehlerVerteilen.AutoSize = True
    Me.chkKanal_FehlerVerteilen.BackColor = System.Drawing.Color.Transparent
    Me.chkKanal_FehlerVerteilen.Location = New System.Drawing.Point(478, 276)
    Me.chkKanal_FehlerVerteilen.Name = "chkKanal_FehlerVerteilen"
    Me.chkKanal_FehlerVerteilen.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.chkKanal_FehlerVerteilen.Size = New System.Drawing.Size(100, 19)
    Me.chkKanal_FehlerVerteilen.TabIndex = 132
    Me.chkKanal_FehlerVerteilen.Text = "Fehler verteilen"
    Me.ToolTip1.SetToolTip(Me.chkKanal_FehlerVerteilen, "Default: aus")
    Me.chkKanal_FehlerVerteilen.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label34
    Me.Label34.AutoSize = True
    Me.Label34.BackColor = System.Drawing.Color.Transparent
    Me.Label34.Location = New System.Drawing.Point(539, 252)
    Me.Label34.Name = "Label34"
    Me.Label34.Size = New System.Drawing.Size(16, 13)
    Me.Label34.TabIndex = 131
    Me.Label34.Text = "m"
    'Label35
    Me.Label35.AutoSize = True
    Me.Label35.BackColor = System.Drawing.Color.Transparent
    Me.Label35.Location = New System.Drawing.Point(360, 251)
    Me.Label35.Name = "Label35"
    Me.Label35.Size = New System.Drawing.Size(112, 13)
    Me.Label35.TabIndex = 130
    Me.Label35.Text = "Konstanter Abstand:"
    'txtKanal_KonstanterAbstand
    Me.txtKanal_KonstanterAbstand.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtKanal_KonstanterAbstand.DecimalPlaces = 2
    Me.txtKanal_KonstanterAbstand.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
    Me.txtKanal_KonstanterAbstand.Location = New System.Drawing.Point(478, 249)
    Me.txtKanal_KonstanterAbstand.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
    Me.txtKanal_KonstanterAbstand.Name = "txtKanal_KonstanterAbstand"
    Me.txtKanal_KonstanterAbstand.Size = New System.Drawing.Size(55, 22)
    Me.txtKanal_KonstanterAbstand.TabIndex = 129
    Me.ToolTip1.SetToolTip(Me.txtKanal_KonstanterAbstand, "Default: 0m")
    'Label32
    Me.Label32.AutoSize = True
    Me.Label32.BackColor = System.Drawing.Color.Transparent
    Me.Label32.Location = New System.Drawing.Point(539, 226)
    Me.Label32.Name = "Label32"
    Me.Label32.Size = New System.Drawing.Size(16, 13)
    Me.Label32.TabIndex = 128
    Me.Label32.Text = "m"
    'Label33
    Me.Label33.AutoSize = True
    Me.Label33.BackColor = System.Drawing.Color.Transparent
    Me.Label33.Location = New System.Drawing.Point(388, 225)
    Me.Label33.Name = "Label33"
    Me.Label33.Size = New System.Drawing.Size(84, 13)
    Me.Label33.TabIndex = 127
    Me.Label33.Text = "Fehlertoleranz:"
    'txtKanal_Fehlertoleranz
    Me.txtKanal_Fehlertoleranz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtKanal_Fehlertoleranz.DecimalPlaces = 2
    Me.txtKanal_Fehlertoleranz.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
    Me.txtKanal_Fehlertoleranz.Location = New System.Drawing.Point(478, 223)
    Me.txtKanal_Fehlertoleranz.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
    Me.txtKanal_Fehlertoleranz.Name = "txtKanal_Fehlertoleranz"
    Me.txtKanal_Fehlertoleranz.Size = New System.Drawing.Size(55, 22)
    Me.txtKanal_Fehlertoleranz.TabIndex = 126
    Me.ToolTip1.SetToolTip(Me.txtKanal_Fehlertoleranz, "Wird die hier eingestellte Fehlertoleranz überschritten, erscheint ein Hinweis- b" & _
        "zw. Korrekturdialog in NorbeTia." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Kleinere Fehler werden ignoriert." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "De" & _
        "fault: 0m")
    'Label16
    Me.Label16.AutoSize = True
    Me.Label16.BackColor = System.Drawing.Color.Transparent
    Me.Label16.Location = New System.Drawing.Point(539, 200)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(16, 13)
    Me.Label16.TabIndex = 125
    Me.Label16.Text = "m"
    'Label31
    Me.Label31.AutoSize = True
    Me.Label31.BackColor = System.Drawing.Color.Transparent
    Me.Label31.Location = New System.Drawing.Point(380, 199)
    Me.Label31.Name = "Label31"
    Me.Label31.Size = New System.Drawing.Size(92, 13)
    Me.Label31.TabIndex = 124
    Me.Label31.Text = "Prismenabstand:"
    'txtKanal_Prismenabstand
    Me.txtKanal_Prismenabstand.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtKanal_Prismenabstand.DecimalPlaces = 2
    Me.txtKanal_Prismenabstand.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
    Me.txtKanal_Prismenabstand.Location = New System.Drawing.Point(478, 197)
    Me.txtKanal_Prismenabstand.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
    Me.txtKanal_Prismenabstand.Name = "txtKanal_Prismenabstand"
    Me.txtKanal_Prismenabstand.Size = New System.Drawing.Size(55, 22)
    Me.txtKanal_Prismenabstand.TabIndex = 123
    Me.ToolTip1.SetToolTip(Me.txtKanal_Prismenabstand, "Gibt den Abstand der beiden Prismen am Kanalstab an." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: 1m")
    Me.txtKanal_Prismenabstand.Value = New Decimal(New Integer() {1, 0, 0, 0})
    'Label30
    Me.Label30.AutoSize = True
    Me.Label30.BackColor = System.Drawing.Color.Transparent
    Me.Label30.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label30.Location = New System.Drawing.Point(303, 177)
    Me.Label30.Name = "Label30"
    Me.Label30.Size = New System.Drawing.Size(90, 13)
    Me.Label30.TabIndex = 122
    Me.Label30.Text = "Kanalerfassung:"
    'Label46
    Me.Label46.AutoSize = True
    Me.Label46.BackColor = System.Drawing.Color.Transparent
    Me.Label46.Location = New System.Drawing.Point(205, 195)
    Me.Label46.Name = "Label46"
    Me.Label46.Size = New System.Drawing.Size(16, 13)
    Me.Label46.TabIndex = 121
    Me.Label46.Text = "m"
    'Label47
    Me.Label47.AutoSize = True
    Me.Label47.BackColor = System.Drawing.Color.Transparent
    Me.Label47.Location = New System.Drawing.Point(17, 198)
    Me.Label47.Name = "Label47"
    Me.Label47.Size = New System.Drawing.Size(122, 13)
    Me.Label47.TabIndex = 120
    Me.Label47.Text = "Höhenoffset Antenne:"
    'txtGPS_Höhenoffset
    Me.txtGPS_Höhenoffset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtGPS_Höhenoffset.DecimalPlaces = 3
    Me.txtGPS_Höhenoffset.Increment = New Decimal(New Integer() {5, 0, 0, 196608})
    Me.txtGPS_Höhenoffset.Location = New System.Drawing.Point(145, 193)
    Me.txtGPS_Höhenoffset.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtGPS_Höhenoffset.Name = "txtGPS_Höhenoffset"
    Me.txtGPS_Höhenoffset.Size = New System.Drawing.Size(55, 22)
    Me.txtGPS_Höhenoffset.TabIndex = 119
    Me.ToolTip1.SetToolTip(Me.txtGPS_Höhenoffset, "Wird von der gemessenen Höhe abgezogen (Höhe = gemessene Höhe - Antennenhöhe - Hö" & _
        "henoffset)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: 0,000m")
    'Label43
    Me.Label43.AutoSize = True
    Me.Label43.BackColor = System.Drawing.Color.Transparent
    Me.Label43.Location = New System.Drawing.Point(43, 172)
    Me.Label43.Name = "Label43"
    Me.Label43.Size = New System.Drawing.Size(96, 13)
    Me.Label43.TabIndex = 116
    Me.Label43.Text = "Elevationswinkel:"
    'txtGPS_Elevationsmaske
    Me.txtGPS_Elevationsmaske.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtGPS_Elevationsmaske.Location = New System.Drawing.Point(145, 167)
    Me.txtGPS_Elevationsmaske.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
    Me.txtGPS_Elevationsmaske.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtGPS_Elevationsmaske.Name = "txtGPS_Elevationsmaske"
    Me.txtGPS_Elevationsmaske.Size = New System.Drawing.Size(55, 22)
    Me.txtGPS_Elevationsmaske.TabIndex = 115
    Me.ToolTip1.SetToolTip(Me.txtGPS_Elevationsmaske, "Default: 10")
    Me.txtGPS_Elevationsmaske.Value = New Decimal(New Integer() {10, 0, 0, 0})
    'cmbGPS_Kontrolle_DOP
    Me.cmbGPS_Kontrolle_DOP.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    UIComboBoxItem19.FormatStyle.Alpha = 0
    UIComboBoxItem19.IsSeparator = False
    UIComboBoxItem19.Text = "HDOP"
    UIComboBoxItem19.Value = "HDOP"
    UIComboBoxItem20.FormatStyle.Alpha = 0
    UIComboBoxItem20.IsSeparator = False
    UIComboBoxItem20.Text = "PDOP"
    UIComboBoxItem20.Value = "PDOP"
    Me.cmbGPS_Kontrolle_DOP.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem19, UIComboBoxItem20})
    Me.cmbGPS_Kontrolle_DOP.Location = New System.Drawing.Point(145, 85)
    Me.cmbGPS_Kontrolle_DOP.Name = "cmbGPS_Kontrolle_DOP"
    Me.cmbGPS_Kontrolle_DOP.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.cmbGPS_Kontrolle_DOP.Size = New System.Drawing.Size(111, 22)
    Me.cmbGPS_Kontrolle_DOP.TabIndex = 114
    Me.ToolTip1.SetToolTip(Me.cmbGPS_Kontrolle_DOP, "Während einer Messung wird ständig geprüft, ob ein DOP-Wert die unten angegebene " & _
        "Schwelle überschreitet." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Legen Sie hier fest, welcher DOP - Wert dabei überp" & _
        "rüft werden soll." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: PDOP")
    Me.cmbGPS_Kontrolle_DOP.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label42
    Me.Label42.AutoSize = True
    Me.Label42.BackColor = System.Drawing.Color.Transparent
    Me.Label42.Location = New System.Drawing.Point(49, 88)
    Me.Label42.Name = "Label42"
    Me.Label42.Size = New System.Drawing.Size(90, 13)
    Me.Label42.TabIndex = 113
    Me.Label42.Text = "DOP - Kontrolle:"
    'Label13
    Me.Label13.AutoSize = True
    Me.Label13.BackColor = System.Drawing.Color.Transparent
    Me.Label13.Location = New System.Drawing.Point(52, 114)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(87, 13)
    Me.Label13.TabIndex = 112
    Me.Label13.Text = "max. DOP Wert:"
    'txtGPS_Kontrolle_DOP
    Me.txtGPS_Kontrolle_DOP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtGPS_Kontrolle_DOP.DecimalPlaces = 1
    Me.txtGPS_Kontrolle_DOP.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
    Me.txtGPS_Kontrolle_DOP.Location = New System.Drawing.Point(145, 112)
    Me.txtGPS_Kontrolle_DOP.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
    Me.txtGPS_Kontrolle_DOP.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtGPS_Kontrolle_DOP.Name = "txtGPS_Kontrolle_DOP"
    Me.txtGPS_Kontrolle_DOP.Size = New System.Drawing.Size(55, 22)
    Me.txtGPS_Kontrolle_DOP.TabIndex = 111
    Me.ToolTip1.SetToolTip(Me.txtGPS_Kontrolle_DOP, "Maximal zulässiger DOP-Wert während einer Messung. Bei Überschreitung wird die ak" & _
        "tive Messung abgebrochen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: 6,0")
    Me.txtGPS_Kontrolle_DOP.Value = New Decimal(New Integer() {1, 0, 0, 0})
    'Label40
    Me.Label40.AutoSize = True
    Me.Label40.BackColor = System.Drawing.Color.Transparent
    Me.Label40.Location = New System.Drawing.Point(205, 60)
    Me.Label40.Name = "Label40"
    Me.Label40.Size = New System.Drawing.Size(16, 13)
    Me.Label40.TabIndex = 110
    Me.Label40.Text = "m"
    'Label41
    Me.Label41.AutoSize = True
    Me.Label41.BackColor = System.Drawing.Color.Transparent
    Me.Label41.Location = New System.Drawing.Point(60, 60)
    Me.Label41.Name = "Label41"
    Me.Label41.Size = New System.Drawing.Size(78, 13)
    Me.Label41.TabIndex = 109
    Me.Label41.Text = "max. KQ Wert:"
    'txtGPS_Kontrolle_KQ
    Me.txtGPS_Kontrolle_KQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtGPS_Kontrolle_KQ.DecimalPlaces = 3
    Me.txtGPS_Kontrolle_KQ.Increment = New Decimal(New Integer() {5, 0, 0, 196608})
    Me.txtGPS_Kontrolle_KQ.Location = New System.Drawing.Point(145, 57)
    Me.txtGPS_Kontrolle_KQ.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
    Me.txtGPS_Kontrolle_KQ.Name = "txtGPS_Kontrolle_KQ"
    Me.txtGPS_Kontrolle_KQ.Size = New System.Drawing.Size(55, 22)
    Me.txtGPS_Kontrolle_KQ.TabIndex = 108
    Me.ToolTip1.SetToolTip(Me.txtGPS_Kontrolle_KQ, "Maximal zulässiger KQ-Wert während einer Messung. Bei Überschreitung wird die akti" & _
        "ve Messung abgebrochen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default: 0,030m")
    'cmbGPS_Kontrolle_Qualität
    Me.cmbGPS_Kontrolle_Qualität.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    UIComboBoxItem6.FormatStyle.Alpha = 0
    UIComboBoxItem6.IsSeparator = False
    UIComboBoxItem6.Text = "nur Pos."
    UIComboBoxItem6.Value = "nur Pos."
    UIComboBoxItem7.FormatStyle.Alpha = 0
    UIComboBoxItem7.IsSeparator = False
    UIComboBoxItem7.Text = "Pos. + Höhe"
    UIComboBoxItem7.Value = "Pos. + Höhe"
    Me.cmbGPS_Kontrolle_Qualität.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem6, UIComboBoxItem7})
    Me.cmbGPS_Kontrolle_Qualität.Location = New System.Drawing.Point(145, 29)
    Me.cmbGPS_Kontrolle_Qualität.Name = "cmbGPS_Kontrolle_Qualität"
    Me.cmbGPS_Kontrolle_Qualität.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.cmbGPS_Kontrolle_Qualität.Size = New System.Drawing.Size(111, 22)
    Me.cmbGPS_Kontrolle_Qualität.TabIndex = 107
    Me.ToolTip1.SetToolTip(Me.cmbGPS_Kontrolle_Qualität, resources.GetString("cmbGPS_Kontrolle_Qualität.ToolTip"))
    Me.cmbGPS_Kontrolle_Qualität.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label39
    Me.Label39.AutoSize = True
    Me.Label39.BackColor = System.Drawing.Color.Transparent
    Me.Label39.Location = New System.Drawing.Point(57, 32)
    Me.Label39.Name = "Label39"
    Me.Label39.Size = New System.Drawing.Size(81, 13)
    Me.Label39.TabIndex = 106
    Me.Label39.Text = "KQ - Kontrolle:"
    'Label38
    Me.Label38.AutoSize = True
    Me.Label38.BackColor = System.Drawing.Color.Transparent
    Me.Label38.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label38.Location = New System.Drawing.Point(15, 8)
    Me.Label38.Name = "Label38"
    Me.Label38.Size = New System.Drawing.Size(100, 13)
    Me.Label38.TabIndex = 105
    Me.Label38.Text = "GNSS - Erfassung:"
    'TabPage_Meßstapel_XML
    Me.TabPage_Meßstapel_XML.Controls.Add(Me.DataGridView_Meßstapel)
    Me.TabPage_Meßstapel_XML.Location = New System.Drawing.Point(1, 27)
    Me.TabPage_Meßstapel_XML.Name = "TabPage_Meßstapel_XML"
    Me.TabPage_Meßstapel_XML.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage_Meßstapel_XML.Size = New System.Drawing.Size(940, 302)
    Me.TabPage_Meßstapel_XML.TabStop = True
    Me.TabPage_Meßstapel_XML.Text = "Meßstapel"
    'DataGridView_Meßstapel
    Me.DataGridView_Meßstapel.AllowUserToResizeRows = False
    Me.DataGridView_Meßstapel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DataGridView_Meßstapel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DataGridView_Meßstapel.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
    Me.DataGridView_Meßstapel.Enabled = False
    Me.DataGridView_Meßstapel.Location = New System.Drawing.Point(3, 3)
    Me.DataGridView_Meßstapel.Name = "DataGridView_Meßstapel"
    Me.DataGridView_Meßstapel.Size = New System.Drawing.Size(934, 296)
    Me.DataGridView_Meßstapel.TabIndex = 4
    'TabPage_GEOINT_INI_Grafik
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.lbGrafik_Schnittstelle)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.cmbGrafik_Schnittstelle)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label128)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label6)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.cmbGrafik_Punktauswahl_AltNeu)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.cmbLiniensortierung)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label112)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.txtHilfspunkte_GST)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.cmbLinienart_Standard)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label110)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label108)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label109)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.txtGrafik_Umringsfaktor_Berechnungszoom)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label107)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label106)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.txtGrafik_Details)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.chkHilfspunkte_Suchen)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label105)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label80)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.txtHilfspunkte_StartPNR)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label77)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label36)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.cmdLinienarten_G8L_importieren)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label96)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label24)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.txtTextMaximalgröße)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label23)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label22)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label21)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label20)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label11)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label12)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.txtLinieMaximalbreite)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label9)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label10)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.txtTextMinimalgröße)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label8)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.Label7)
    Me.TabPage_GEOINT_INI_Grafik.Controls.Add(Me.txtPunktMaximalgröße)
    Me.TabPage_GEOINT_INI_Grafik.Location = New System.Drawing.Point(1, 27)
    Me.TabPage_GEOINT_INI_Grafik.Name = "TabPage_GEOINT_INI_Grafik"
    Me.TabPage_GEOINT_INI_Grafik.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage_GEOINT_INI_Grafik.Size = New System.Drawing.Size(940, 302)
    Me.TabPage_GEOINT_INI_Grafik.TabStop = True
    Me.TabPage_GEOINT_INI_Grafik.Text = "Grafik  "
    'lbGrafik_Schnittstelle
    Me.lbGrafik_Schnittstelle.AutoSize = True
    Me.lbGrafik_Schnittstelle.BackColor = System.Drawing.Color.Transparent
    Me.lbGrafik_Schnittstelle.Location = New System.Drawing.Point(117, 128)
    Me.lbGrafik_Schnittstelle.Name = "lbGrafik_Schnittstelle"
    Me.lbGrafik_Schnittstelle.Size = New System.Drawing.Size(103, 13)
    Me.lbGrafik_Schnittstelle.TabIndex = 219
    Me.lbGrafik_Schnittstelle.Text = "Grafikschnittstelle:"
    Me.lbGrafik_Schnittstelle.Visible = False
    'cmbGrafik_Schnittstelle
    Me.cmbGrafik_Schnittstelle.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cmbGrafik_Schnittstelle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    UIComboBoxItem17.FormatStyle.Alpha = 0
    UIComboBoxItem17.IsSeparator = False
    UIComboBoxItem17.Text = "GDI"
    UIComboBoxItem17.Value = "0"
    UIComboBoxItem18.FormatStyle.Alpha = 0
    UIComboBoxItem18.IsSeparator = False
    UIComboBoxItem18.Text = "Direct2D"
    UIComboBoxItem18.Value = "1"
    Me.cmbGrafik_Schnittstelle.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem17, UIComboBoxItem18})
    Me.cmbGrafik_Schnittstelle.Location = New System.Drawing.Point(226, 123)
    Me.cmbGrafik_Schnittstelle.Name = "cmbGrafik_Schnittstelle"
    Me.cmbGrafik_Schnittstelle.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.cmbGrafik_Schnittstelle.Size = New System.Drawing.Size(100, 21)
    Me.cmbGrafik_Schnittstelle.TabIndex = 218
    Me.ToolTip1.SetToolTip(Me.cmbGrafik_Schnittstelle, resources.GetString("cmbGrafik_Schnittstelle.ToolTip"))
    Me.cmbGrafik_Schnittstelle.Visible = False
    Me.cmbGrafik_Schnittstelle.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label128
    Me.Label128.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.Label128.BackColor = System.Drawing.Color.Black
    Me.Label128.Location = New System.Drawing.Point(338, 3)
    Me.Label128.Name = "Label128"
    Me.Label128.Size = New System.Drawing.Size(1, 293)
    Me.Label128.TabIndex = 217
    'Label6
    Me.Label6.AutoSize = True
    Me.Label6.BackColor = System.Drawing.Color.Transparent
    Me.Label6.Location = New System.Drawing.Point(44, 99)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(176, 13)
    Me.Label6.TabIndex = 216
    Me.Label6.Text = "Punktauswahl in Grafik (alt/neu):"
    'cmbGrafik_Punktauswahl_AltNeu
    Me.cmbGrafik_Punktauswahl_AltNeu.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cmbGrafik_Punktauswahl_AltNeu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    UIComboBoxItem2.FormatStyle.Alpha = 0
    UIComboBoxItem2.IsSeparator = False
    UIComboBoxItem2.Text = "immer alt"
    UIComboBoxItem2.Value = "immer alt"
    UIComboBoxItem21.FormatStyle.Alpha = 0
    UIComboBoxItem21.IsSeparator = False
    UIComboBoxItem21.Text = "immer neu"
    UIComboBoxItem21.Value = "immer neu"
    UIComboBoxItem3.FormatStyle.Alpha = 0
    UIComboBoxItem3.IsSeparator = False
    UIComboBoxItem3.Text = "fragen"
    UIComboBoxItem3.Value = "fragen"
    Me.cmbGrafik_Punktauswahl_AltNeu.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem2, UIComboBoxItem21, UIComboBoxItem3})
    Me.cmbGrafik_Punktauswahl_AltNeu.Location = New System.Drawing.Point(226, 96)
    Me.cmbGrafik_Punktauswahl_AltNeu.Name = "cmbGrafik_Punktauswahl_AltNeu"
    Me.cmbGrafik_Punktauswahl_AltNeu.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.cmbGrafik_Punktauswahl_AltNeu.Size = New System.Drawing.Size(100, 21)
    Me.cmbGrafik_Punktauswahl_AltNeu.TabIndex = 215
    Me.ToolTip1.SetToolTip(Me.cmbGrafik_Punktauswahl_AltNeu, resources.GetString("cmbGrafik_Punktauswahl_AltNeu.ToolTip"))
    Me.cmbGrafik_Punktauswahl_AltNeu.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'cmbLiniensortierung
    Me.cmbLiniensortierung.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cmbLiniensortierung.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    UIComboBoxItem14.FormatStyle.Alpha = 0
    UIComboBoxItem14.IsSeparator = False
    UIComboBoxItem14.Text = "keine (jüngste Linie oben)"
    UIComboBoxItem14.Value = "keine (jüngste Linie oben)"
    UIComboBoxItem15.FormatStyle.Alpha = 0
    UIComboBoxItem15.IsSeparator = False
    UIComboBoxItem15.Text = "aufsteigend (größte Ebene oben)"
    UIComboBoxItem15.Value = "aufsteigend (größte Ebene oben)"
    UIComboBoxItem16.FormatStyle.Alpha = 0
    UIComboBoxItem16.IsSeparator = False
    UIComboBoxItem16.Text = "absteigend (kleinste Ebene oben)"
    UIComboBoxItem16.Value = "absteigend (kleinste Ebene oben)"
    Me.cmbLiniensortierung.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem14, UIComboBoxItem15, UIComboBoxItem16})
    Me.cmbLiniensortierung.Location = New System.Drawing.Point(700, 258)
    Me.cmbLiniensortierung.Name = "cmbLiniensortierung"
    Me.cmbLiniensortierung.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.cmbLiniensortierung.Size = New System.Drawing.Size(201, 22)
    Me.cmbLiniensortierung.TabIndex = 214
    Me.ToolTip1.SetToolTip(Me.cmbLiniensortierung, resources.GetString("cmbLiniensortierung.ToolTip"))
    Me.cmbLiniensortierung.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label112
    Me.Label112.BackColor = System.Drawing.Color.Transparent
    Me.Label112.Location = New System.Drawing.Point(355, 257)
    Me.Label112.Name = "Label112"
    Me.Label112.Size = New System.Drawing.Size(339, 20)
    Me.Label112.TabIndex = 213
    Me.Label112.Text = "Sortierung nach Ebene bei übereinander liegenden Linien:"
    Me.Label112.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    'txtHilfspunkte_GST
    Me.txtHilfspunkte_GST.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
    Me.txtHilfspunkte_GST.Location = New System.Drawing.Point(702, 150)
    Me.txtHilfspunkte_GST.MaxLength = 4
    Me.txtHilfspunkte_GST.Name = "txtHilfspunkte_GST"
    Me.txtHilfspunkte_GST.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Gray
    Me.txtHilfspunkte_GST.Size = New System.Drawing.Size(40, 22)
    Me.txtHilfspunkte_GST.TabIndex = 212
    Me.txtHilfspunkte_GST.Text = "9998"
    Me.ToolTip1.SetToolTip(Me.txtHilfspunkte_GST, "Legen Sie hier fest, welchen GST die Hilfspunkte erhalten sollen. Optional können" & _
        " Sie das Feld leer lassen, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "damit kein GST vergeben wird." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default:" & _
        " 9998")
    Me.txtHilfspunkte_GST.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    'cmbLinienart_Standard
    Me.cmbLinienart_Standard.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cmbLinienart_Standard.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbLinienart_Standard.Location = New System.Drawing.Point(700, 229)
    Me.cmbLinienart_Standard.Name = "cmbLinienart_Standard"
    Me.cmbLinienart_Standard.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.cmbLinienart_Standard.Size = New System.Drawing.Size(201, 22)
    Me.cmbLinienart_Standard.TabIndex = 211
    Me.ToolTip1.SetToolTip(Me.cmbLinienart_Standard, resources.GetString("cmbLinienart_Standard.ToolTip"))
    Me.cmbLinienart_Standard.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label110
    Me.Label110.BackColor = System.Drawing.Color.Transparent
    Me.Label110.Location = New System.Drawing.Point(352, 230)
    Me.Label110.Name = "Label110"
    Me.Label110.Size = New System.Drawing.Size(342, 20)
    Me.Label110.TabIndex = 210
    Me.Label110.Text = "Linien mit unbekannter Linienart mit dieser Linienart darstellen:"
    Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    'Label108
    Me.Label108.AutoSize = True
    Me.Label108.BackColor = System.Drawing.Color.Transparent
    Me.Label108.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label108.Location = New System.Drawing.Point(356, 217)
    Me.Label108.Name = "Label108"
    Me.Label108.Size = New System.Drawing.Size(103, 13)
    Me.Label108.TabIndex = 209
    Me.Label108.Text = "Sonstiges (Linien):"
    'Label109
    Me.Label109.AutoSize = True
    Me.Label109.BackColor = System.Drawing.Color.Transparent
    Me.Label109.Location = New System.Drawing.Point(19, 70)
    Me.Label109.Name = "Label109"
    Me.Label109.Size = New System.Drawing.Size(200, 13)
    Me.Label109.TabIndex = 208
    Me.Label109.Text = "Umringsfaktor für Berechnungszoom:"
    'txtGrafik_Umringsfaktor_Berechnungszoom
    Me.txtGrafik_Umringsfaktor_Berechnungszoom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtGrafik_Umringsfaktor_Berechnungszoom.DecimalPlaces = 2
    Me.txtGrafik_Umringsfaktor_Berechnungszoom.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
    Me.txtGrafik_Umringsfaktor_Berechnungszoom.Location = New System.Drawing.Point(226, 68)
    Me.txtGrafik_Umringsfaktor_Berechnungszoom.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
    Me.txtGrafik_Umringsfaktor_Berechnungszoom.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtGrafik_Umringsfaktor_Berechnungszoom.Name = "txtGrafik_Umringsfaktor_Berechnungszoom"
    Me.txtGrafik_Umringsfaktor_Berechnungszoom.Size = New System.Drawing.Size(52, 22)
    Me.txtGrafik_Umringsfaktor_Berechnungszoom.TabIndex = 207
    Me.txtGrafik_Umringsfaktor_Berechnungszoom.Value = New Decimal(New Integer() {175, 0, 0, 131072})
    'Label107
    Me.Label107.AutoSize = True
    Me.Label107.BackColor = System.Drawing.Color.Transparent
    Me.Label107.Location = New System.Drawing.Point(284, 42)
    Me.Label107.Name = "Label107"
    Me.Label107.Size = New System.Drawing.Size(16, 13)
    Me.Label107.TabIndex = 206
    Me.Label107.Text = "m"
    'Label106
    Me.Label106.AutoSize = True
    Me.Label106.BackColor = System.Drawing.Color.Transparent
    Me.Label106.Location = New System.Drawing.Point(26, 42)
    Me.Label106.Name = "Label106"
    Me.Label106.Size = New System.Drawing.Size(194, 13)
    Me.Label106.TabIndex = 205
    Me.Label106.Text = "Details (PNR, Texte etc.) anzeigen ab:"
    'txtGrafik_Details
    Me.txtGrafik_Details.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtGrafik_Details.Location = New System.Drawing.Point(226, 40)
    Me.txtGrafik_Details.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
    Me.txtGrafik_Details.Name = "txtGrafik_Details"
    Me.txtGrafik_Details.Size = New System.Drawing.Size(52, 22)
    Me.txtGrafik_Details.TabIndex = 204
    Me.txtGrafik_Details.Value = New Decimal(New Integer() {250, 0, 0, 0})
    'chkHilfspunkte_Suchen
    Me.chkHilfspunkte_Suchen.AutoSize = True
    Me.chkHilfspunkte_Suchen.BackColor = System.Drawing.Color.Transparent
    Me.chkHilfspunkte_Suchen.Checked = True
    Me.chkHilfspunkte_Suchen.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkHilfspunkte_Suchen.Location = New System.Drawing.Point(702, 178)
    Me.chkHilfspunkte_Suchen.Name = "chkHilfspunkte_Suchen"
    Me.chkHilfspunkte_Suchen.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.chkHilfspunkte_Suchen.Size = New System.Drawing.Size(219, 19)
    Me.chkHilfspunkte_Suchen.TabIndex = 203
    Me.chkHilfspunkte_Suchen.Text = "Hilfspunkte bei Suche berücksichtigen"
    Me.ToolTip1.SetToolTip(Me.chkHilfspunkte_Suchen, resources.GetString("chkHilfspunkte_Suchen.ToolTip"))
    Me.chkHilfspunkte_Suchen.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label105
    Me.Label105.AutoSize = True
    Me.Label105.BackColor = System.Drawing.Color.Transparent
    Me.Label105.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label105.Location = New System.Drawing.Point(15, 8)
    Me.Label105.Name = "Label105"
    Me.Label105.Size = New System.Drawing.Size(74, 13)
    Me.Label105.TabIndex = 202
    Me.Label105.Text = "Allgemeines:"
    'Label80
    Me.Label80.AutoSize = True
    Me.Label80.BackColor = System.Drawing.Color.Transparent
    Me.Label80.Location = New System.Drawing.Point(586, 152)
    Me.Label80.Name = "Label80"
    Me.Label80.Size = New System.Drawing.Size(111, 13)
    Me.Label80.TabIndex = 200
    Me.Label80.Text = "GST für Hilfspunkte:"
    'txtHilfspunkte_StartPNR
    Me.txtHilfspunkte_StartPNR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtHilfspunkte_StartPNR.Location = New System.Drawing.Point(702, 125)
    Me.txtHilfspunkte_StartPNR.Maximum = New Decimal(New Integer() {1874909424, 2328306, 0, 0})
    Me.txtHilfspunkte_StartPNR.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtHilfspunkte_StartPNR.Name = "txtHilfspunkte_StartPNR"
    Me.txtHilfspunkte_StartPNR.Size = New System.Drawing.Size(100, 22)
    Me.txtHilfspunkte_StartPNR.TabIndex = 198
    Me.txtHilfspunkte_StartPNR.Value = New Decimal(New Integer() {700000, 0, 0, 0})
    'Label77
    Me.Label77.AutoSize = True
    Me.Label77.BackColor = System.Drawing.Color.Transparent
    Me.Label77.Location = New System.Drawing.Point(505, 127)
    Me.Label77.Name = "Label77"
    Me.Label77.Size = New System.Drawing.Size(191, 13)
    Me.Label77.TabIndex = 197
    Me.Label77.Text = "Hilfspunktnummernbereich ab PNR:"
    'Label36
    Me.Label36.AutoSize = True
    Me.Label36.BackColor = System.Drawing.Color.Transparent
    Me.Label36.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label36.Location = New System.Drawing.Point(356, 105)
    Me.Label36.Name = "Label36"
    Me.Label36.Size = New System.Drawing.Size(112, 13)
    Me.Label36.TabIndex = 196
    Me.Label36.Text = "Linien - Hilfspunkte:"
    'cmdLinienarten_G8L_importieren
    Me.cmdLinienarten_G8L_importieren.Image = CType(resources.GetObject("cmdLinienarten_G8L_importieren.Image"), System.Drawing.Image)
    Me.cmdLinienarten_G8L_importieren.ImageSize = New System.Drawing.Size(24, 24)
    Me.cmdLinienarten_G8L_importieren.Location = New System.Drawing.Point(399, 40)
    Me.cmdLinienarten_G8L_importieren.Name = "cmdLinienarten_G8L_importieren"
    Me.cmdLinienarten_G8L_importieren.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
    Me.cmdLinienarten_G8L_importieren.Size = New System.Drawing.Size(504, 28)
    Me.cmdLinienarten_G8L_importieren.TabIndex = 62
    Me.cmdLinienarten_G8L_importieren.Text = "Linienarten importieren (G8L-Datei)"
    Me.ToolTip1.SetToolTip(Me.cmdLinienarten_G8L_importieren, "Hierüber kann eine GEO8 - Liniendefinitionsdatei zur Verwendung in NorbeTia impo" & _
        "rtiert werden.")
    Me.cmdLinienarten_G8L_importieren.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    'Label96
    Me.Label96.AutoSize = True
    Me.Label96.BackColor = System.Drawing.Color.Transparent
    Me.Label96.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label96.Location = New System.Drawing.Point(356, 8)
    Me.Label96.Name = "Label96"
    Me.Label96.Size = New System.Drawing.Size(69, 13)
    Me.Label96.TabIndex = 185
    Me.Label96.Text = "Linienarten:"
    'Label24
    Me.Label24.AutoSize = True
    Me.Label24.BackColor = System.Drawing.Color.Transparent
    Me.Label24.Location = New System.Drawing.Point(272, 215)
    Me.Label24.Name = "Label24"
    Me.Label24.Size = New System.Drawing.Size(19, 13)
    Me.Label24.TabIndex = 84
    Me.Label24.Text = "px"
    Me.Label24.Visible = False
    'txtTextMaximalgröße
    Me.txtTextMaximalgröße.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtTextMaximalgröße.Enabled = False
    Me.txtTextMaximalgröße.Location = New System.Drawing.Point(226, 213)
    Me.txtTextMaximalgröße.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
    Me.txtTextMaximalgröße.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtTextMaximalgröße.Name = "txtTextMaximalgröße"
    Me.txtTextMaximalgröße.Size = New System.Drawing.Size(40, 22)
    Me.txtTextMaximalgröße.TabIndex = 83
  End Sub

End Class
