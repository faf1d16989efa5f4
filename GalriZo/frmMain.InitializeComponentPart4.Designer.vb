Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports Janus.Windows.GridEX

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Initialize Component"

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle

        ' txtTextMaximalgröße
        '
        ToolTip1.SetToolTip(txtTextMaximalgröße, "Wie groß (in Pixeln) soll der PNR-Text maximal dargestellt werden?" & ControlChars.NewLine & ControlChars.NewLine & "=> wird automatisch anhand der maximalen Punktgröße bestimmt")
        txtTextMaximalgröße.Value = New Decimal(New Integer() {11, 0, 0, 0})
        txtTextMaximalgröße.Visible = False
        '
        'Label23
        '
        Label23.BackColor = System.Drawing.Color.Black
        Label23.Location = New System.Drawing.Point(116, 175)
        Label23.Name = "Label23"
        Label23.Size = New System.Drawing.Size(180, 1)
        Label23.TabIndex = 82
        '
        'Label22
        '
        Label22.BackColor = System.Drawing.Color.Black
        Label22.Location = New System.Drawing.Point(206, 162)
        Label22.Name = "Label22"
        Label22.Size = New System.Drawing.Size(1, 97)
        Label22.TabIndex = 81
        '
        'Label21
        '
        Label21.AutoSize = True
        Label21.BackColor = System.Drawing.Color.Transparent
        Label21.Location = New System.Drawing.Point(135, 162)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(48, 13)
        Label21.TabIndex = 80
        Label21.Text = "Minimal"
        '
        'Label20
        '
        Label20.AutoSize = True
        Label20.BackColor = System.Drawing.Color.Transparent
        Label20.Location = New System.Drawing.Point(221, 162)
        Label20.Name = "Label20"
        Label20.Size = New System.Drawing.Size(49, 13)
        Label20.TabIndex = 79
        Label20.Text = "Maximal"
        '
        'Label11
        '
        Label11.AutoSize = True
        Label11.BackColor = System.Drawing.Color.Transparent
        Label11.Location = New System.Drawing.Point(272, 241)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(19, 13)
        Label11.TabIndex = 78
        Label11.Text = "px"
        '
        'Label12
        '
        Label12.AutoSize = True
        Label12.BackColor = System.Drawing.Color.Transparent
        Label12.Location = New System.Drawing.Point(29, 241)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(71, 13)
        Label12.TabIndex = 77
        Label12.Text = "Linienbreite:"
        '
        'txtLinieMaximalbreite
        '
        txtLinieMaximalbreite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtLinieMaximalbreite.Location = New System.Drawing.Point(226, 239)
        txtLinieMaximalbreite.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        txtLinieMaximalbreite.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        txtLinieMaximalbreite.Name = "txtLinieMaximalbreite"
        txtLinieMaximalbreite.Size = New System.Drawing.Size(40, 22)
        txtLinieMaximalbreite.TabIndex = 76
        ToolTip1.SetToolTip(txtLinieMaximalbreite, "Wie dick (in Pixeln) soll eine Linie maximal dargestellt werden?" & ControlChars.NewLine & ControlChars.NewLine & "Default: 4")
        txtLinieMaximalbreite.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'Label9
        '
        Label9.AutoSize = True
        Label9.BackColor = System.Drawing.Color.Transparent
        Label9.Location = New System.Drawing.Point(174, 213)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(19, 13)
        Label9.TabIndex = 75
        Label9.Text = "px"
        '
        'Label10
        '
        Label10.AutoSize = True
        Label10.BackColor = System.Drawing.Color.Transparent
        Label10.Location = New System.Drawing.Point(29, 215)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(60, 13)
        Label10.TabIndex = 74
        Label10.Text = "Textgröße:"
        '
        'txtTextMinimalgröße
        '
        txtTextMinimalgröße.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtTextMinimalgröße.Location = New System.Drawing.Point(128, 210)
        txtTextMinimalgröße.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        txtTextMinimalgröße.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        txtTextMinimalgröße.Name = "txtTextMinimalgröße"
        txtTextMinimalgröße.Size = New System.Drawing.Size(40, 22)
        txtTextMinimalgröße.TabIndex = 73
        ToolTip1.SetToolTip(txtTextMinimalgröße, "Welche Größe muss die Schrift für die PNR mindestens haben (wird automatisch anhan" & _
        "d des Zooms bestimmt)," & ControlChars.NewLine & "damit diese überhaupt angezeigt wird?" & ControlChars.NewLine & "" & ControlChars.NewLine & "Default: 8")
        txtTextMinimalgröße.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label8
        '
        Label8.AutoSize = True
        Label8.BackColor = System.Drawing.Color.Transparent
        Label8.Location = New System.Drawing.Point(272, 189)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(19, 13)
        Label8.TabIndex = 72
        Label8.Text = "px"
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.BackColor = System.Drawing.Color.Transparent
        Label7.Location = New System.Drawing.Point(29, 189)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(70, 13)
        Label7.TabIndex = 71
        Label7.Text = "Punktgröße:"
        '
        'txtPunktMaximalgröße
        '
        txtPunktMaximalgröße.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtPunktMaximalgröße.Location = New System.Drawing.Point(226, 187)
        txtPunktMaximalgröße.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        txtPunktMaximalgröße.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        txtPunktMaximalgröße.Name = "txtPunktMaximalgröße"
        txtPunktMaximalgröße.Size = New System.Drawing.Size(40, 22)
        txtPunktMaximalgröße.TabIndex = 70
        ToolTip1.SetToolTip(txtPunktMaximalgröße, "Wie groß (in Pixeln) soll ein Punkt maximal dargestellt werden?" & ControlChars.NewLine & ControlChars.NewLine & "Default: 9")
        txtPunktMaximalgröße.Value = New Decimal(New Integer() {11, 0, 0, 0})
        '
        'TabPage_AUTOgraf
        '
        TabPage_AUTOgraf.Controls.Add(Label73)
        TabPage_AUTOgraf.Controls.Add(cmbLinienart_SY_6)
        TabPage_AUTOgraf.Controls.Add(Label72)
        TabPage_AUTOgraf.Controls.Add(txtSY6)
        TabPage_AUTOgraf.Controls.Add(DataGridView_AUTOgraf)
        TabPage_AUTOgraf.Controls.Add(Label129)
        TabPage_AUTOgraf.Controls.Add(cmbLinienart_SY_31_32)
        TabPage_AUTOgraf.Controls.Add(Label126)
        TabPage_AUTOgraf.Controls.Add(Label127)
        TabPage_AUTOgraf.Controls.Add(Label125)
        TabPage_AUTOgraf.Controls.Add(Label124)
        TabPage_AUTOgraf.Controls.Add(txtSY32)
        TabPage_AUTOgraf.Controls.Add(Label123)
        TabPage_AUTOgraf.Controls.Add(txtSY31)
        TabPage_AUTOgraf.Controls.Add(Label122)
        TabPage_AUTOgraf.Controls.Add(txtSY83)
        TabPage_AUTOgraf.Controls.Add(Label121)
        TabPage_AUTOgraf.Controls.Add(txtSY82)
        TabPage_AUTOgraf.Controls.Add(Label120)
        TabPage_AUTOgraf.Controls.Add(txtSY81)
        TabPage_AUTOgraf.Controls.Add(Label119)
        TabPage_AUTOgraf.Controls.Add(Label70)
        TabPage_AUTOgraf.Controls.Add(Label69)
        TabPage_AUTOgraf.Location = New System.Drawing.Point(1, 27)
        TabPage_AUTOgraf.Name = "TabPage_AUTOgraf"
        TabPage_AUTOgraf.Padding = New System.Windows.Forms.Padding(3)
        TabPage_AUTOgraf.Size = New System.Drawing.Size(940, 302)
        TabPage_AUTOgraf.TabStop = True
        TabPage_AUTOgraf.Text = "AUTOgraf"
        '
        'Label73
        '
        Label73.BackColor = System.Drawing.Color.Transparent
        Label73.Location = New System.Drawing.Point(6, 274)
        Label73.Name = "Label73"
        Label73.Size = New System.Drawing.Size(433, 20)
        Label73.TabIndex = 248
        Label73.Text = "Linienart für Bäume aus AUTOgraf:"
        Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbLinienart_SY_6
        '
        Me.cmbLinienart_SY_6.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbLinienart_SY_6.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLinienart_SY_6.Location = New System.Drawing.Point(445, 274)
        Me.cmbLinienart_SY_6.Name = "cmbLinienart_SY_6"
        Me.cmbLinienart_SY_6.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.cmbLinienart_SY_6.Size = New System.Drawing.Size(117, 22)
        Me.cmbLinienart_SY_6.TabIndex = 247
        ToolTip1.SetToolTip(Me.cmbLinienart_SY_6, resources.GetString("cmbLinienart_SY_6.ToolTip"))
        Me.cmbLinienart_SY_6.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label72
        '
        Label72.AutoSize = True
        Label72.BackColor = System.Drawing.Color.Transparent
        Label72.Location = New System.Drawing.Point(725, 243)
        Label72.Name = "Label72"
        Label72.Size = New System.Drawing.Size(38, 13)
        Label72.TabIndex = 246
        Label72.Text = "Baum:"
        '
        'txtSY6
        '
        txtSY6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtSY6.Location = New System.Drawing.Point(770, 241)
        txtSY6.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        txtSY6.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        txtSY6.Name = "txtSY6"
        txtSY6.Size = New System.Drawing.Size(55, 22)
        txtSY6.TabIndex = 245
        ToolTip1.SetToolTip(txtSY6, "Welcher Symbolcode soll für Bäume verwendet werden?" & ControlChars.NewLine & ControlChars.NewLine & "Default: 6")
        txtSY6.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'DataGridView_AUTOgraf
        '
        DataGridView_AUTOgraf.AllowUserToResizeRows = False
        DataGridView_AUTOgraf.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView_AUTOgraf.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cStartcode, Me.cLinienart, Me.cVorschau})
        DataGridView_AUTOgraf.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        DataGridView_AUTOgraf.Location = New System.Drawing.Point(11, 49)
        DataGridView_AUTOgraf.Name = "DataGridView_AUTOgraf"
        DataGridView_AUTOgraf.Size = New System.Drawing.Size(553, 180)
        DataGridView_AUTOgraf.TabIndex = 244
        '
        'cStartcode
        '
        Me.cStartcode.HeaderText = "Linienstartcode"
        Me.cStartcode.Name = "cStartcode"
        Me.cStartcode.ToolTipText = "Geben Sie hier einen Linienstartcode an (z.B. ""NLS"")."
        Me.cStartcode.Width = 130
        '
        'cLinienart
        '
        Me.cLinienart.HeaderText = "Linienart"
        Me.cLinienart.Name = "cLinienart"
        Me.cLinienart.ToolTipText = "Ordnen Sie dem Linienstartcode hier eine Linienart aus der G8L - Datei zu."
        Me.cLinienart.Width = 170
        '
        'cVorschau
        '
        Me.cVorschau.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        Me.cVorschau.DefaultCellStyle = DataGridViewCellStyle4
        Me.cVorschau.HeaderText = "Vorschau"
        Me.cVorschau.Name = "cVorschau"
        Me.cVorschau.ReadOnly = True
        Me.cVorschau.ToolTipText = "Vorschau der gewählten Linienart."
        '
        'Label129
        '
        Label129.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label129.BackColor = System.Drawing.Color.Black
        Label129.Location = New System.Drawing.Point(590, 3)
        Label129.Name = "Label129"
        Label129.Size = New System.Drawing.Size(1, 293)
        Label129.TabIndex = 243
        '
        'cmbLinienart_SY_31_32
        '
        Me.cmbLinienart_SY_31_32.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbLinienart_SY_31_32.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLinienart_SY_31_32.Location = New System.Drawing.Point(445, 247)
        Me.cmbLinienart_SY_31_32.Name = "cmbLinienart_SY_31_32"
        Me.cmbLinienart_SY_31_32.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.cmbLinienart_SY_31_32.Size = New System.Drawing.Size(117, 22)
        Me.cmbLinienart_SY_31_32.TabIndex = 242
        ToolTip1.SetToolTip(Me.cmbLinienart_SY_31_32, resources.GetString("cmbLinienart_SY_31_32.ToolTip"))
        Me.cmbLinienart_SY_31_32.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label126
        '
        Label126.BackColor = System.Drawing.Color.Transparent
        Label126.Location = New System.Drawing.Point(6, 247)
        Label126.Name = "Label126"
        Label126.Size = New System.Drawing.Size(433, 20)
        Label126.TabIndex = 241
        Label126.Text = "Linienart für flächenhafte AUTOgraf-Objekte (Rechtwinkel- bzw. rundes Symbol):"
        Label126.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label127
        '
        Label127.AutoSize = True
        Label127.BackColor = System.Drawing.Color.Transparent
        Label127.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label127.Location = New System.Drawing.Point(6, 232)
        Label127.Name = "Label127"
        Label127.Size = New System.Drawing.Size(60, 13)
        Label127.TabIndex = 240
        Label127.Text = "Sonstiges:"
        '
        'Label125
        '
        Label125.BackColor = System.Drawing.Color.Transparent
        Label125.Location = New System.Drawing.Point(610, 43)
        Label125.Name = "Label125"
        Label125.Size = New System.Drawing.Size(277, 24)
        Label125.TabIndex = 239
        Label125.Text = "Legen Sie hier die AUTOgraf-Symbolcodes fest:"
        '
        'Label124
        '
        Label124.AutoSize = True
        Label124.BackColor = System.Drawing.Color.Transparent
        Label124.Location = New System.Drawing.Point(678, 215)
        Label124.Name = "Label124"
        Label124.Size = New System.Drawing.Size(86, 13)
        Label124.TabIndex = 238
        Label124.Text = "rundes Symbol:"
        '
        'txtSY32
        '
        txtSY32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtSY32.Location = New System.Drawing.Point(770, 213)
        txtSY32.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        txtSY32.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        txtSY32.Name = "txtSY32"
        txtSY32.Size = New System.Drawing.Size(55, 22)
        txtSY32.TabIndex = 237
        ToolTip1.SetToolTip(txtSY32, "Welcher Symbolcode soll als rundes Symbol verwendet werden?" & ControlChars.NewLine & ControlChars.NewLine & "Default: 32")
        txtSY32.Value = New Decimal(New Integer() {32, 0, 0, 0})
        '
        'Label123
        '
        Label123.AutoSize = True
        Label123.BackColor = System.Drawing.Color.Transparent
        Label123.Location = New System.Drawing.Point(655, 187)
        Label123.Name = "Label123"
        Label123.Size = New System.Drawing.Size(109, 13)
        Label123.TabIndex = 236
        Label123.Text = "Rechtwinkelsymbol:"
        '
        'txtSY31
        '
        txtSY31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtSY31.Location = New System.Drawing.Point(770, 185)
        txtSY31.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        txtSY31.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        txtSY31.Name = "txtSY31"
        txtSY31.Size = New System.Drawing.Size(55, 22)
        txtSY31.TabIndex = 235
        ToolTip1.SetToolTip(txtSY31, "Welcher Symbolcode soll als Rechtwinkelsymbol verwendet werden?" & ControlChars.NewLine & ControlChars.NewLine & "Default: 31")
        txtSY31.Value = New Decimal(New Integer() {31, 0, 0, 0})
        '
        'Label122
        '
        Label122.AutoSize = True
        Label122.BackColor = System.Drawing.Color.Transparent
        Label122.Location = New System.Drawing.Point(694, 159)
        Label122.Name = "Label122"
        Label122.Size = New System.Drawing.Size(69, 13)
        Label122.TabIndex = 234
        Label122.Text = "Bogenende:"
        '
        'txtSY83
        '
        txtSY83.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtSY83.Location = New System.Drawing.Point(770, 157)
        txtSY83.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        txtSY83.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        txtSY83.Name = "txtSY83"
        txtSY83.Size = New System.Drawing.Size(55, 22)
        txtSY83.TabIndex = 233
        ToolTip1.SetToolTip(txtSY83, "Welcher Symbolcode soll für ein Bogenende verwendet werden?" & ControlChars.NewLine & ControlChars.NewLine & "Default: 83")
        txtSY83.Value = New Decimal(New Integer() {83, 0, 0, 0})
        '
        'Label121
        '
        Label121.AutoSize = True
        Label121.BackColor = System.Drawing.Color.Transparent
        Label121.Location = New System.Drawing.Point(683, 131)
        Label121.Name = "Label121"
        Label121.Size = New System.Drawing.Size(80, 13)
        Label121.TabIndex = 232
        Label121.Text = "Bogenanfang:"
        '
        'txtSY82
        '
        txtSY82.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtSY82.Location = New System.Drawing.Point(770, 129)
        txtSY82.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        txtSY82.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        txtSY82.Name = "txtSY82"
        txtSY82.Size = New System.Drawing.Size(55, 22)
        txtSY82.TabIndex = 231
        ToolTip1.SetToolTip(txtSY82, "Welcher Symbolcode soll für einen Bogenanfang verwendet werden?" & ControlChars.NewLine & ControlChars.NewLine & "Default: 82")
        txtSY82.Value = New Decimal(New Integer() {82, 0, 0, 0})
        '
        'Label120
        '
        Label120.AutoSize = True
        Label120.BackColor = System.Drawing.Color.Transparent
        Label120.Location = New System.Drawing.Point(692, 103)
        Label120.Name = "Label120"
        Label120.Size = New System.Drawing.Size(72, 13)
        Label120.TabIndex = 230
        Label120.Text = "Linienpunkt:"
        '
        'txtSY81
        '
        txtSY81.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtSY81.Location = New System.Drawing.Point(770, 101)
        txtSY81.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        txtSY81.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        txtSY81.Name = "txtSY81"
        txtSY81.Size = New System.Drawing.Size(55, 22)
        txtSY81.TabIndex = 229
        ToolTip1.SetToolTip(txtSY81, "Welcher Symbolcode soll für Linienpunkte verwendet werden?" & ControlChars.NewLine & ControlChars.NewLine & "Default: 81")
        txtSY81.Value = New Decimal(New Integer() {81, 0, 0, 0})
        '
        'Label119
        '
        Label119.AutoSize = True
        Label119.BackColor = System.Drawing.Color.Transparent
        Label119.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label119.Location = New System.Drawing.Point(610, 14)
        Label119.Name = "Label119"
        Label119.Size = New System.Drawing.Size(71, 13)
        Label119.TabIndex = 228
        Label119.Text = "Kennungen:"
        '
        'Label70
        '
        Label70.BackColor = System.Drawing.Color.Transparent
        Label70.Location = New System.Drawing.Point(8, 27)
        Label70.Name = "Label70"
        Label70.Size = New System.Drawing.Size(546, 19)
        Label70.TabIndex = 197
        Label70.Text = "Definieren sie hier ihre AUTOgraf-Linienstartcodes (z.B. ""NLS"") und ordnen diesen" & _
            " eine Linienart zu:"
        '
        'Label69
        '
        Label69.AutoSize = True
        Label69.BackColor = System.Drawing.Color.Transparent
        Label69.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label69.Location = New System.Drawing.Point(8, 14)
        Label69.Name = "Label69"
        Label69.Size = New System.Drawing.Size(95, 13)
        Label69.TabIndex = 196
        Label69.Text = "Linienstartcodes:"
        '
        'TabPage_LST_XML
        '
        TabPage_LST_XML.Controls.Add(DataGridView_LST)
        TabPage_LST_XML.Location = New System.Drawing.Point(1, 27)
        TabPage_LST_XML.Name = "TabPage_LST_XML"
        TabPage_LST_XML.Padding = New System.Windows.Forms.Padding(3)
        TabPage_LST_XML.Size = New System.Drawing.Size(940, 302)
        TabPage_LST_XML.TabStop = True
        TabPage_LST_XML.Text = "LST"
        '
        'DataGridView_LST
        '
        DataGridView_LST.AllowUserToResizeRows = False
        DataGridView_LST.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView_LST.Dock = System.Windows.Forms.DockStyle.Fill
        DataGridView_LST.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        DataGridView_LST.Enabled = False
        DataGridView_LST.Location = New System.Drawing.Point(3, 3)
        DataGridView_LST.Name = "DataGridView_LST"
        DataGridView_LST.Size = New System.Drawing.Size(934, 296)
        DataGridView_LST.TabIndex = 1
        '
        'TabPage_HST_XML
        '
        TabPage_HST_XML.Controls.Add(DataGridView_HST)
        TabPage_HST_XML.Location = New System.Drawing.Point(1, 27)
        TabPage_HST_XML.Name = "TabPage_HST_XML"
        TabPage_HST_XML.Padding = New System.Windows.Forms.Padding(3)
        TabPage_HST_XML.Size = New System.Drawing.Size(940, 302)
        TabPage_HST_XML.TabStop = True
        TabPage_HST_XML.Text = "HST"
        '
        'DataGridView_HST
        '
        DataGridView_HST.AllowUserToResizeRows = False
        DataGridView_HST.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView_HST.Dock = System.Windows.Forms.DockStyle.Fill
        DataGridView_HST.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        DataGridView_HST.Enabled = False
        DataGridView_HST.Location = New System.Drawing.Point(3, 3)
        DataGridView_HST.Name = "DataGridView_HST"
        DataGridView_HST.Size = New System.Drawing.Size(934, 296)
        DataGridView_HST.TabIndex = 1
        '
        'TabPage_RH_XML
        '
        TabPage_RH_XML.Controls.Add(DataGridView_AH_RH)
        TabPage_RH_XML.Location = New System.Drawing.Point(1, 27)
        TabPage_RH_XML.Name = "TabPage_RH_XML"
        TabPage_RH_XML.Padding = New System.Windows.Forms.Padding(3)
        TabPage_RH_XML.Size = New System.Drawing.Size(940, 302)
        TabPage_RH_XML.TabStop = True
        TabPage_RH_XML.Text = "AH / RH "
        '
        'DataGridView_AH_RH
        '
        DataGridView_AH_RH.AllowUserToResizeRows = False
        DataGridView_AH_RH.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView_AH_RH.Dock = System.Windows.Forms.DockStyle.Fill
        DataGridView_AH_RH.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        DataGridView_AH_RH.Enabled = False
        DataGridView_AH_RH.Location = New System.Drawing.Point(3, 3)
        DataGridView_AH_RH.Name = "DataGridView_AH_RH"
        DataGridView_AH_RH.Size = New System.Drawing.Size(934, 296)
        DataGridView_AH_RH.TabIndex = 2
        '
        'TabPage_Exzentren_XML
        '
        TabPage_Exzentren_XML.Controls.Add(DataGridView_Exzentren)
        TabPage_Exzentren_XML.Location = New System.Drawing.Point(1, 27)
        TabPage_Exzentren_XML.Name = "TabPage_Exzentren_XML"
        TabPage_Exzentren_XML.Size = New System.Drawing.Size(940, 302)
        TabPage_Exzentren_XML.TabStop = True
        TabPage_Exzentren_XML.Text = "Exzentren"
        '
        'DataGridView_Exzentren
        '
        DataGridView_Exzentren.AllowUserToResizeRows = False
        DataGridView_Exzentren.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView_Exzentren.Dock = System.Windows.Forms.DockStyle.Fill
        DataGridView_Exzentren.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        DataGridView_Exzentren.Enabled = False
        DataGridView_Exzentren.Location = New System.Drawing.Point(0, 0)
        DataGridView_Exzentren.Name = "DataGridView_Exzentren"
        DataGridView_Exzentren.Size = New System.Drawing.Size(940, 302)
        DataGridView_Exzentren.TabIndex = 3
        '
        'TabPage_Prismen_XML
        '
        TabPage_Prismen_XML.Controls.Add(DataGridView_Prismen)
        TabPage_Prismen_XML.Location = New System.Drawing.Point(1, 27)
        TabPage_Prismen_XML.Name = "TabPage_Prismen_XML"
        TabPage_Prismen_XML.Padding = New System.Windows.Forms.Padding(3)
        TabPage_Prismen_XML.Size = New System.Drawing.Size(940, 302)
        TabPage_Prismen_XML.TabStop = True
        TabPage_Prismen_XML.Text = "Prismen"
        '
        'DataGridView_Prismen
        '
        DataGridView_Prismen.AllowUserToResizeRows = False
        DataGridView_Prismen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView_Prismen.Dock = System.Windows.Forms.DockStyle.Fill
        DataGridView_Prismen.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        DataGridView_Prismen.Enabled = False
        DataGridView_Prismen.Location = New System.Drawing.Point(3, 3)
        DataGridView_Prismen.Name = "DataGridView_Prismen"
        DataGridView_Prismen.Size = New System.Drawing.Size(934, 296)
        DataGridView_Prismen.TabIndex = 3
        '
        'TabPage_Bemerkungen_XML
        '
        TabPage_Bemerkungen_XML.Controls.Add(DataGridView_Bemerkungen)
        TabPage_Bemerkungen_XML.Location = New System.Drawing.Point(1, 27)
        TabPage_Bemerkungen_XML.Name = "TabPage_Bemerkungen_XML"
        TabPage_Bemerkungen_XML.Padding = New System.Windows.Forms.Padding(3)
        TabPage_Bemerkungen_XML.Size = New System.Drawing.Size(940, 302)
        TabPage_Bemerkungen_XML.TabStop = True
        TabPage_Bemerkungen_XML.Text = "Bemerkungen"
        '
        'DataGridView_Bemerkungen
        '
        DataGridView_Bemerkungen.AllowUserToResizeRows = False
        DataGridView_Bemerkungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView_Bemerkungen.Dock = System.Windows.Forms.DockStyle.Fill
        DataGridView_Bemerkungen.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        DataGridView_Bemerkungen.Enabled = False
        DataGridView_Bemerkungen.Location = New System.Drawing.Point(3, 3)
        DataGridView_Bemerkungen.Name = "DataGridView_Bemerkungen"
        DataGridView_Bemerkungen.Size = New System.Drawing.Size(934, 296)
        DataGridView_Bemerkungen.TabIndex = 3
        '
        'TabPage_SY_XML
        '
        TabPage_SY_XML.Controls.Add(DataGridView_SY)
        TabPage_SY_XML.Location = New System.Drawing.Point(1, 27)
        TabPage_SY_XML.Name = "TabPage_SY_XML"
        TabPage_SY_XML.Padding = New System.Windows.Forms.Padding(3)
        TabPage_SY_XML.Size = New System.Drawing.Size(940, 302)
        TabPage_SY_XML.TabStop = True
        TabPage_SY_XML.Text = "SY  "
        '
        'DataGridView_SY
        '
        DataGridView_SY.AllowUserToResizeRows = False
        DataGridView_SY.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView_SY.Dock = System.Windows.Forms.DockStyle.Fill
        DataGridView_SY.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        DataGridView_SY.Enabled = False
        DataGridView_SY.Location = New System.Drawing.Point(3, 3)
        DataGridView_SY.Name = "DataGridView_SY"
        DataGridView_SY.Size = New System.Drawing.Size(934, 296)
        DataGridView_SY.TabIndex = 0
        '
        'TabPage_ABM_XML
        '
        TabPage_ABM_XML.Controls.Add(DataGridView_ABM)
        TabPage_ABM_XML.Location = New System.Drawing.Point(1, 27)
        TabPage_ABM_XML.Name = "TabPage_ABM_XML"
        TabPage_ABM_XML.Padding = New System.Windows.Forms.Padding(3)
        TabPage_ABM_XML.Size = New System.Drawing.Size(940, 302)
        TabPage_ABM_XML.TabStop = True
        TabPage_ABM_XML.Text = "ABM"
        '
        'DataGridView_ABM
        '
        DataGridView_ABM.AllowUserToResizeRows = False
        DataGridView_ABM.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView_ABM.Dock = System.Windows.Forms.DockStyle.Fill
        DataGridView_ABM.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        DataGridView_ABM.Enabled = False
        DataGridView_ABM.Location = New System.Drawing.Point(3, 3)
        DataGridView_ABM.Name = "DataGridView_ABM"
        DataGridView_ABM.Size = New System.Drawing.Size(934, 296)
        DataGridView_ABM.TabIndex = 1
        '
        'TabPage_DES_XML
        '
        TabPage_DES_XML.Controls.Add(Me.txtDES_Farbe_5)
        TabPage_DES_XML.Controls.Add(Me.Label89)
        TabPage_DES_XML.Controls.Add(Me.cmdDES_Farbe_5)
        TabPage_DES_XML.Controls.Add(Me.Label90)
        TabPage_DES_XML.Controls.Add(Me.txtDES_Farbe_4)
        TabPage_DES_XML.Controls.Add(Me.Label91)
        TabPage_DES_XML.Controls.Add(Me.cmdDES_Farbe_4)
        TabPage_DES_XML.Controls.Add(Me.Label92)
        TabPage_DES_XML.Controls.Add(Me.txtDES_Farbe_3)
        TabPage_DES_XML.Controls.Add(Me.Label93)
        TabPage_DES_XML.Controls.Add(Me.cmdDES_Farbe_3)
        TabPage_DES_XML.Controls.Add(Me.Label94)
        TabPage_DES_XML.Controls.Add(Me.txtDES_Farbe_2)
        TabPage_DES_XML.Controls.Add(Me.Label95)
        TabPage_DES_XML.Controls.Add(Me.cmdDES_Farbe_2)
        TabPage_DES_XML.Controls.Add(Me.Label100)
        TabPage_DES_XML.Controls.Add(Me.txtDES_Farbe_1)
        TabPage_DES_XML.Controls.Add(Me.Label101)
        TabPage_DES_XML.Controls.Add(Me.cmdDES_Farbe_1)
        TabPage_DES_XML.Controls.Add(Me.Label102)
        TabPage_DES_XML.Controls.Add(Me.Label103)
        TabPage_DES_XML.Controls.Add(Me.Label104)
        TabPage_DES_XML.Controls.Add(DataGridView_DES)
        TabPage_DES_XML.Location = New System.Drawing.Point(1, 27)
        TabPage_DES_XML.Name = "TabPage_DES_XML"
        TabPage_DES_XML.Padding = New System.Windows.Forms.Padding(3)
        TabPage_DES_XML.Size = New System.Drawing.Size(940, 302)
        TabPage_DES_XML.TabStop = True
        TabPage_DES_XML.Text = "DES"
        '
        'txtDES_Farbe_5
        '
        Me.txtDES_Farbe_5.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtDES_Farbe_5.Location = New System.Drawing.Point(713, 258)
        Me.txtDES_Farbe_5.MaxLength = 16
        Me.txtDES_Farbe_5.Name = "txtDES_Farbe_5"
        Me.txtDES_Farbe_5.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.txtDES_Farbe_5.Size = New System.Drawing.Size(211, 22)
        Me.txtDES_Farbe_5.TabIndex = 177
        ToolTip1.SetToolTip(Me.txtDES_Farbe_5, "Geben Sie hier den DES bzw. den DES-Bereich an, welchem diese Farbe zugeordnet wer" & _
        "den soll." & ControlChars.NewLine & ControlChars.NewLine & "Beispiele:" & ControlChars.NewLine & """" & "1000" & """" & " " & ControlChars.NewLine & """1000, 1010, 1020""" & ControlChars.NewLine & """1000-1100""")
        Me.txtDES_Farbe_5.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Location = New System.Drawing.Point(630, 261)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(71, 13)
        Me.Label89.TabIndex = 176
        Me.Label89.Text = "DES-Bereich:"
        '
        'cmdDES_Farbe_5
        '
        Me.cmdDES_Farbe_5.BackColor = System.Drawing.Color.White
        Me.cmdDES_Farbe_5.HighlightActiveButton = False
        Me.cmdDES_Farbe_5.Location = New System.Drawing.Point(574, 250)
        Me.cmdDES_Farbe_5.Name = "cmdDES_Farbe_5"
        Me.cmdDES_Farbe_5.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.cmdDES_Farbe_5.Size = New System.Drawing.Size(50, 34)
        Me.cmdDES_Farbe_5.TabIndex = 174
        ToolTip1.SetToolTip(Me.cmdDES_Farbe_5, "Öffnet ein Fenster zur Auswahl einer Farbe für diesen DES-Bereich.")
        Me.cmdDES_Farbe_5.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.Location = New System.Drawing.Point(531, 261)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(39, 13)
        Me.Label90.TabIndex = 175
        Me.Label90.Text = "Farbe:"
        '
        'txtDES_Farbe_4
        '
        Me.txtDES_Farbe_4.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtDES_Farbe_4.Location = New System.Drawing.Point(713, 218)
        Me.txtDES_Farbe_4.MaxLength = 16
        Me.txtDES_Farbe_4.Name = "txtDES_Farbe_4"
        Me.txtDES_Farbe_4.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.txtDES_Farbe_4.Size = New System.Drawing.Size(211, 22)
        Me.txtDES_Farbe_4.TabIndex = 173
        ToolTip1.SetToolTip(Me.txtDES_Farbe_4, "Geben Sie hier den DES bzw. den DES-Bereich an, welchem diese Farbe zugeordnet wer" & _
        "den soll." & ControlChars.NewLine & ControlChars.NewLine & "Beispiele:" & ControlChars.NewLine & """1000"" " & ControlChars.NewLine & """1000, 1010, 1020""" & ControlChars.NewLine & """1000-1100""")
        Me.txtDES_Farbe_4.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Location = New System.Drawing.Point(630, 221)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(71, 13)
        Me.Label91.TabIndex = 172
        Me.Label91.Text = "DES-Bereich:"
        '
        'cmdDES_Farbe_4
        '
        Me.cmdDES_Farbe_4.BackColor = System.Drawing.Color.White
        Me.cmdDES_Farbe_4.HighlightActiveButton = False
        Me.cmdDES_Farbe_4.Location = New System.Drawing.Point(574, 210)
        Me.cmdDES_Farbe_4.Name = "cmdDES_Farbe_4"
        Me.cmdDES_Farbe_4.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.cmdDES_Farbe_4.Size = New System.Drawing.Size(50, 34)
        Me.cmdDES_Farbe_4.TabIndex = 170
        ToolTip1.SetToolTip(Me.cmdDES_Farbe_4, "Öffnet ein Fenster zur Auswahl einer Farbe für diesen DES-Bereich.")
        Me.cmdDES_Farbe_4.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Location = New System.Drawing.Point(531, 221)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(39, 13)
        Me.Label92.TabIndex = 171
        Me.Label92.Text = "Farbe:"
        '
        'txtDES_Farbe_3
        '
        Me.txtDES_Farbe_3.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtDES_Farbe_3.Location = New System.Drawing.Point(713, 178)
        Me.txtDES_Farbe_3.MaxLength = 16
        Me.txtDES_Farbe_3.Name = "txtDES_Farbe_3"
        Me.txtDES_Farbe_3.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.txtDES_Farbe_3.Size = New System.Drawing.Size(211, 22)
        Me.txtDES_Farbe_3.TabIndex = 169
        ToolTip1.SetToolTip(Me.txtDES_Farbe_3, "Geben Sie hier den DES bzw. den DES-Bereich an, welchem diese Farbe zugeordnet wer" & _
        "den soll." & ControlChars.NewLine & ControlChars.NewLine & "Beispiele:" & ControlChars.NewLine & """1000"" " & ControlChars.NewLine & """1000, 1010, 1020""" & ControlChars.NewLine & """1000-1100""")
        Me.txtDES_Farbe_3.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Location = New System.Drawing.Point(630, 181)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(71, 13)
        Me.Label93.TabIndex = 168
        Me.Label93.Text = "DES-Bereich:"
        '
        'cmdDES_Farbe_3
        '
        Me.cmdDES_Farbe_3.BackColor = System.Drawing.Color.White
        Me.cmdDES_Farbe_3.HighlightActiveButton = False
        Me.cmdDES_Farbe_3.Location = New System.Drawing.Point(574, 170)
        Me.cmdDES_Farbe_3.Name = "cmdDES_Farbe_3"
        Me.cmdDES_Farbe_3.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.cmdDES_Farbe_3.Size = New System.Drawing.Size(50, 34)
        Me.cmdDES_Farbe_3.TabIndex = 166
        ToolTip1.SetToolTip(Me.cmdDES_Farbe_3, "Öffnet ein Fenster zur Auswahl einer Farbe für diesen DES-Bereich.")
        Me.cmdDES_Farbe_3.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Location = New System.Drawing.Point(531, 181)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(39, 13)
        Me.Label94.TabIndex = 167
        Me.Label94.Text = "Farbe:"
        '
        'txtDES_Farbe_2
        '
        Me.txtDES_Farbe_2.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtDES_Farbe_2.Location = New System.Drawing.Point(713, 138)
        Me.txtDES_Farbe_2.MaxLength = 16
        Me.txtDES_Farbe_2.Name = "txtDES_Farbe_2"
        Me.txtDES_Farbe_2.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.txtDES_Farbe_2.Size = New System.Drawing.Size(211, 22)
        Me.txtDES_Farbe_2.TabIndex = 165
        ToolTip1.SetToolTip(Me.txtDES_Farbe_2, "Geben Sie hier den DES bzw. den DES-Bereich an, welchem diese Farbe zugeordnet wer" & _
        "den soll." & ControlChars.NewLine & ControlChars.NewLine & "Beispiele:" & ControlChars.NewLine & """1000"" " & ControlChars.NewLine & """1000, 1010, 1020""" & ControlChars.NewLine & """1000-1100""")
        Me.txtDES_Farbe_2.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.BackColor = System.Drawing.Color.Transparent
        Me.Label95.Location = New System.Drawing.Point(630, 141)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(71, 13)
        Me.Label95.TabIndex = 164
        Me.Label95.Text = "DES-Bereich:"
        '
        'cmdDES_Farbe_2
        '
        Me.cmdDES_Farbe_2.BackColor = System.Drawing.Color.White
        Me.cmdDES_Farbe_2.HighlightActiveButton = False
        Me.cmdDES_Farbe_2.Location = New System.Drawing.Point(574, 130)
        Me.cmdDES_Farbe_2.Name = "cmdDES_Farbe_2"
        Me.cmdDES_Farbe_2.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.cmdDES_Farbe_2.Size = New System.Drawing.Size(50, 34)
        Me.cmdDES_Farbe_2.TabIndex = 162
        ToolTip1.SetToolTip(Me.cmdDES_Farbe_2, "Öffnet ein Fenster zur Auswahl einer Farbe für diesen DES-Bereich.")
        Me.cmdDES_Farbe_2.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.BackColor = System.Drawing.Color.Transparent
        Me.Label100.Location = New System.Drawing.Point(531, 141)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(39, 13)
        Me.Label100.TabIndex = 163
        Me.Label100.Text = "Farbe:"
        '
        'txtDES_Farbe_1
        '
        Me.txtDES_Farbe_1.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtDES_Farbe_1.Location = New System.Drawing.Point(713, 98)
        Me.txtDES_Farbe_1.MaxLength = 16
        Me.txtDES_Farbe_1.Name = "txtDES_Farbe_1"
        Me.txtDES_Farbe_1.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.txtDES_Farbe_1.Size = New System.Drawing.Size(211, 22)
        Me.txtDES_Farbe_1.TabIndex = 161
        ToolTip1.SetToolTip(Me.txtDES_Farbe_1, "Geben Sie hier den DES bzw. den DES-Bereich an, welchem diese Farbe zugeordnet wer" & _
        "den soll." & ControlChars.NewLine & ControlChars.NewLine & "Beispiele:" & ControlChars.NewLine & """1000"" " & ControlChars.NewLine & """1000, 1010, 1020""" & ControlChars.NewLine & """1000-1100""")
        Me.txtDES_Farbe_1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.BackColor = System.Drawing.Color.Transparent
        Me.Label101.Location = New System.Drawing.Point(630, 101)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(71, 13)
        Me.Label101.TabIndex = 160
        Me.Label101.Text = "DES-Bereich:"
        '
        'cmdDES_Farbe_1
        '
        Me.cmdDES_Farbe_1.BackColor = System.Drawing.Color.White
        Me.cmdDES_Farbe_1.HighlightActiveButton = False
        Me.cmdDES_Farbe_1.Location = New System.Drawing.Point(574, 90)
        Me.cmdDES_Farbe_1.Name = "cmdDES_Farbe_1"
        Me.cmdDES_Farbe_1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.cmdDES_Farbe_1.Size = New System.Drawing.Size(50, 34)
        Me.cmdDES_Farbe_1.TabIndex = 156
        ToolTip1.SetToolTip(Me.cmdDES_Farbe_1, "Öffnet ein Fenster zur Auswahl einer Farbe für diesen DES-Bereich.")
        Me.cmdDES_Farbe_1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label102
        '
        Me.Label102.BackColor = System.Drawing.Color.Transparent
        Me.Label102.Location = New System.Drawing.Point(490, 34)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(436, 32)
        Me.Label102.TabIndex = 159
        Me.Label102.Text = "Definieren sie hier optional bis zu 5 unterschiedliche Farben und geben den gewün" & _
        "schten DES-Bereich an (z.B. ""1000"" oder ""1000 - 1100""):"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.BackColor = System.Drawing.Color.Transparent
        Me.Label103.Location = New System.Drawing.Point(531, 101)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(39, 13)
        Me.Label103.TabIndex = 158
        Me.Label103.Text = "Farbe:"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.BackColor = System.Drawing.Color.Transparent
        Me.Label104.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(490, 12)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(201, 13)
        Me.Label104.TabIndex = 157
        Me.Label104.Text = "Farben für DES festlegen (z.B. Grafik):"
        '
        'DataGridView_DES
        '
        DataGridView_DES.AllowUserToResizeRows = False
        DataGridView_DES.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView_DES.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        DataGridView_DES.Enabled = False
        DataGridView_DES.Location = New System.Drawing.Point(6, 12)
        DataGridView_DES.Name = "DataGridView_DES"
        DataGridView_DES.Size = New System.Drawing.Size(475, 272)
        DataGridView_DES.TabIndex = 2
        '
        'TabPage_GST_XML
        '
        TabPage_GST_XML.Controls.Add(Me.txtGST_Farbe_5)
        TabPage_GST_XML.Controls.Add(Me.Label67)
        TabPage_GST_XML.Controls.Add(Me.cmdGST_Farbe_5)
        TabPage_GST_XML.Controls.Add(Me.Label68)
        TabPage_GST_XML.Controls.Add(Me.txtGST_Farbe_4)
        TabPage_GST_XML.Controls.Add(Me.Label65)
        TabPage_GST_XML.Controls.Add(Me.cmdGST_Farbe_4)
        TabPage_GST_XML.Controls.Add(Me.Label66)
        TabPage_GST_XML.Controls.Add(Me.txtGST_Farbe_3)
        TabPage_GST_XML.Controls.Add(Me.Label63)
        TabPage_GST_XML.Controls.Add(Me.cmdGST_Farbe_3)
        TabPage_GST_XML.Controls.Add(Me.Label64)
        TabPage_GST_XML.Controls.Add(Me.txtGST_Farbe_2)
        TabPage_GST_XML.Controls.Add(Me.Label61)
        TabPage_GST_XML.Controls.Add(Me.cmdGST_Farbe_2)
        TabPage_GST_XML.Controls.Add(Me.Label62)
        TabPage_GST_XML.Controls.Add(Me.txtGST_Farbe_1)
        TabPage_GST_XML.Controls.Add(Me.Label60)
        TabPage_GST_XML.Controls.Add(Me.cmdGST_Farbe_1)
        TabPage_GST_XML.Controls.Add(Me.Label59)
        TabPage_GST_XML.Controls.Add(Me.Label57)
        TabPage_GST_XML.Controls.Add(Me.Label58)
        TabPage_GST_XML.Controls.Add(DataGridView_GST)
        TabPage_GST_XML.Location = New System.Drawing.Point(1, 27)
        TabPage_GST_XML.Name = "TabPage_GST_XML"
        TabPage_GST_XML.Padding = New System.Windows.Forms.Padding(3)
        TabPage_GST_XML.Size = New System.Drawing.Size(940, 302)
        TabPage_GST_XML.TabStop = True
        TabPage_GST_XML.Text = "GST"
        '
        'txtGST_Farbe_5
        '
        Me.txtGST_Farbe_5.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtGST_Farbe_5.Location = New System.Drawing.Point(713, 258)
        Me.txtGST_Farbe_5.MaxLength = 16
        Me.txtGST_Farbe_5.Name = "txtGST_Farbe_5"
        Me.txtGST_Farbe_5.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.txtGST_Farbe_5.Size = New System.Drawing.Size(211, 22)
        Me.txtGST_Farbe_5.TabIndex = 155
        ToolTip1.SetToolTip(Me.txtGST_Farbe_5, "Geben Sie hier den GST bzw. den GST-Bereich an, welchem diese Farbe zugeordnet wer" & _
        "den soll." & ControlChars.NewLine & ControlChars.NewLine & "Beispiele:" & ControlChars.NewLine & """2000"" " & ControlChars.NewLine & """2000, 2100, 2200""" & ControlChars.NewLine & """2100-2300""")
        Me.txtGST_Farbe_5.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Location = New System.Drawing.Point(630, 261)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(71, 13)
        Me.Label67.TabIndex = 154
        Me.Label67.Text = "GST-Bereich:"
        '
        'cmdGST_Farbe_5
        '
        Me.cmdGST_Farbe_5.BackColor = System.Drawing.Color.White
        Me.cmdGST_Farbe_5.HighlightActiveButton = False
        Me.cmdGST_Farbe_5.Location = New System.Drawing.Point(574, 250)
        Me.cmdGST_Farbe_5.Name = "cmdGST_Farbe_5"
        Me.cmdGST_Farbe_5.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.cmdGST_Farbe_5.Size = New System.Drawing.Size(50, 34)
        Me.cmdGST_Farbe_5.TabIndex = 152
        ToolTip1.SetToolTip(Me.cmdGST_Farbe_5, "Öffnet ein Fenster zur Auswahl einer Farbe für diesen GST-Bereich.")
        Me.cmdGST_Farbe_5.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Location = New System.Drawing.Point(531, 261)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(39, 13)
        Me.Label68.TabIndex = 153
        Me.Label68.Text = "Farbe:"
        '
        'txtGST_Farbe_4
        '
        Me.txtGST_Farbe_4.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.txtGST_Farbe_4.Location = New System.Drawing.Point(713, 218)
        Me.txtGST_Farbe_4.MaxLength = 16
        Me.txtGST_Farbe_4.Name = "txtGST_Farbe_4"
        Me.txtGST_Farbe_4.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.txtGST_Farbe_4.Size = New System.Drawing.Size(211, 22)
        Me.txtGST_Farbe_4.TabIndex = 151
        ToolTip1.SetToolTip(Me.txtGST_Farbe_4, "Geben Sie hier den GST bzw. den GST-Bereich an, welchem diese Farbe zugeordnet wer" & _
        "den soll." & ControlChars.NewLine & ControlChars.NewLine & "Beispiele:" & ControlChars.NewLine & """2000"" " & ControlChars.NewLine & """2000, 2100, 2200""" & ControlChars.NewLine & """2100-2300""")
        Me.txtGST_Farbe_4.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Location = New System.Drawing.Point(630, 221)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(71, 13)
        Me.Label65.TabIndex = 150
        Me.Label65.Text = "GST-Bereich:"
        '
        'cmdGST_Farbe_4
        '
        Me.cmdGST_Farbe_4.BackColor = System.Drawing.Color.White
        Me.cmdGST_Farbe_4.HighlightActiveButton = False
        Me.cmdGST_Farbe_4.Location = New System.Drawing.Point(574, 210)
        Me.cmdGST_Farbe_4.Name = "cmdGST_Farbe_4"
        Me.cmdGST_Farbe_4.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.cmdGST_Farbe_4.Size = New System.Drawing.Size(50, 34)
        Me.cmdGST_Farbe_4.TabIndex = 148
        ToolTip1.SetToolTip(Me.cmdGST_Farbe_4, "Öffnet ein Fenster zur Auswahl einer Farbe für diesen GST-Bereich.")
        Me.cmdGST_Farbe_4.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Location = New System.Drawing.Point(531, 221)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(39, 13)
    End Sub

#End Region

End Class
