<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMesswerte_Editieren_Fehlerlog
    Inherits MideVo_Controls.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMesswerte_Editieren_Fehlerlog))
        Me.cmdLogBearbeiten = New MideVo_Controls.ImageButton_MideVo()
        Me.cmdLogSchließen = New MideVo_Controls.ImageButton_MideVo()
        Me.SmartGrid1 = New Renvaren.Controls.SmartGrid.SmartGrid()
        Me.Column1 = New Renvaren.Controls.SmartGrid.Column()
        Me.Column2 = New Renvaren.Controls.SmartGrid.Column()
        Me.Column3 = New Renvaren.Controls.SmartGrid.Column()
        Me.Column4 = New Renvaren.Controls.SmartGrid.Column()
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        CType(Me.cmdLogBearbeiten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLogSchließen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdLogBearbeiten
        '
        Me.cmdLogBearbeiten.BackColor = System.Drawing.Color.Silver
        Me.cmdLogBearbeiten.BorderColor = System.Drawing.Color.Black
        Me.cmdLogBearbeiten.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdLogBearbeiten.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLogBearbeiten.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdLogBearbeiten.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdLogBearbeiten.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdLogBearbeiten.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdLogBearbeiten.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.Bearbeiten
        Me.cmdLogBearbeiten.ImageDefault = CType(resources.GetObject("cmdLogBearbeiten.ImageDefault"), System.Drawing.Image)
        Me.cmdLogBearbeiten.ImageVgaDefault = CType(resources.GetObject("cmdLogBearbeiten.ImageVgaDefault"), System.Drawing.Image)
        Me.cmdLogBearbeiten.Location = New System.Drawing.Point(3, 206)
        Me.cmdLogBearbeiten.Name = "cmdLogBearbeiten"
        Me.cmdLogBearbeiten.Rechtsklick_möglich = False
        Me.cmdLogBearbeiten.Size = New System.Drawing.Size(32, 28)
        Me.cmdLogBearbeiten.StretchImage = True
        Me.cmdLogBearbeiten.TabIndex = 15
        Me.cmdLogBearbeiten.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'cmdLogSchließen
        '
        Me.cmdLogSchließen.BackColor = System.Drawing.Color.Silver
        Me.cmdLogSchließen.BorderColor = System.Drawing.Color.Black
        Me.cmdLogSchließen.BorderStyle = CType(1, Renvaren.Controls.RenvarenBorderStyle)
        Me.cmdLogSchließen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLogSchließen.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdLogSchließen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdLogSchließen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Horizontal)
        Me.cmdLogSchließen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.Vertical)
        Me.cmdLogSchließen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdLogSchließen.Location = New System.Drawing.Point(210, 206)
        Me.cmdLogSchließen.Name = "cmdLogSchließen"
        Me.cmdLogSchließen.Rechtsklick_möglich = False
        Me.cmdLogSchließen.Size = New System.Drawing.Size(107, 28)
        Me.cmdLogSchließen.StretchImage = True
        Me.cmdLogSchließen.TabIndex = 14
        Me.cmdLogSchließen.Text = "Log schließen"
        Me.cmdLogSchließen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'SmartGrid1
        '
        Me.SmartGrid1.AlternatingBackColor = System.Drawing.Color.White
        Me.SmartGrid1.BackColor = System.Drawing.Color.White
        Me.SmartGrid1.Columns.Add(Me.Column1)
        Me.SmartGrid1.Columns.Add(Me.Column2)
        Me.SmartGrid1.Columns.Add(Me.Column3)
        Me.SmartGrid1.Columns.Add(Me.Column4)
        Me.SmartGrid1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.SmartGrid1.FullRowSelect = True
        Me.SmartGrid1.HeaderBackColor = System.Drawing.Color.WhiteSmoke
        Me.SmartGrid1.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.SmartGrid1.HeaderVistaStyle = True
        Me.SmartGrid1.KeyNavigation = True
        Me.SmartGrid1.Location = New System.Drawing.Point(0, 18)
        Me.SmartGrid1.Name = "SmartGrid1"
        Me.SmartGrid1.SelectionBackColor = System.Drawing.Color.Orange
        Me.SmartGrid1.SelectionForeColor = System.Drawing.Color.Black
        Me.SmartGrid1.SelectionVistaStyle = True
        Me.SmartGrid1.Size = New System.Drawing.Size(320, 181)
        Me.SmartGrid1.TabIndex = 1
        Me.SmartGrid1.TouchScrolling = True
        '
        'Column1
        '
        Me.Column1.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "PNR"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 35
        '
        'Column2
        '
        Me.Column2.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.Column2.HeaderText = "Fehler"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 46
        '
        'Column3
        '
        Me.Column3.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.Column3.HeaderText = "Berechnung"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 77
        '
        'Column4
        '
        Me.Column4.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
        Me.Column4.HeaderText = "Stapel"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 46
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, CType(0, Renvaren.Controls.DetailView.FillDirection))
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Location = New System.Drawing.Point(0, 0)
        Me.DetailView1.Name = "DetailView1"
        Me.DetailView1.ScrollbarWidth = 0
        Me.DetailView1.Size = New System.Drawing.Size(320, 240)
        Me.DetailView1.TabIndex = 0
        Me.DetailView1.TabStop = False
        Me.DetailView1.UseGradient = True
        '
        'Item1
        '
        Me.Item1.Enabled = False
        Me.Item1.Height = 0
        Me.Item1.ItemBorder = CType(0, Renvaren.Controls.DetailView.ItemBorder)
        Me.Item1.Label = "Fehlerlog"
        Me.Item1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Item1.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Item1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Item1.Name = "Item1"
        Me.Item1.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
        '
        'frmMesswerte_Editieren_Fehlerlog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.SmartGrid1)
        Me.Controls.Add(Me.cmdLogSchließen)
        Me.Controls.Add(Me.cmdLogBearbeiten)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMesswerte_Editieren_Fehlerlog"
        Me.Text = "frmMesswerte_Editieren_Fehlerlog"
        CType(Me.cmdLogBearbeiten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLogSchließen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdLogBearbeiten As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdLogSchließen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents SmartGrid1 As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Column1 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column2 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column3 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column4 As Renvaren.Controls.SmartGrid.Column
End Class
