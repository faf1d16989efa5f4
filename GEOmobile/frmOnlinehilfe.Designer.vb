<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOnlinehilfe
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
        Me.cmdSchließen = New MideVo_Controls.ImageButton_MideVo()
        Me.DetailView1 = New DetailView_MideVo()
        Me.Item1 = New Renvaren.Controls.DetailView.Item()
        Me.Item2 = New Renvaren.Controls.DetailView.Item()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.cmdAnzeigen = New MideVo_Controls.ImageButton_MideVo()
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAnzeigen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSchließen
        '
        Me.cmdSchließen.BackColor = System.Drawing.Color.Silver
        Me.cmdSchließen.BorderColor = System.Drawing.Color.Black
        Me.cmdSchließen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundedCorner
        Me.cmdSchließen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSchließen.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSchließen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdSchließen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdSchließen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdSchließen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdSchließen.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdSchließen.Location = New System.Drawing.Point(210, 206)
        Me.cmdSchließen.MaxStretchImageSize = New System.Drawing.Size(24, 24)
        Me.cmdSchließen.Name = "cmdSchließen"
        Me.cmdSchließen.Rechtsklick_möglich = False
        Me.cmdSchließen.Size = New System.Drawing.Size(107, 28)
        Me.cmdSchließen.StretchImage = True
        Me.cmdSchließen.TabIndex = 14
        Me.cmdSchließen.Text = "Schließen"
        Me.cmdSchließen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'DetailView1
        '
        Me.DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True
        Me.DetailView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailView1.GradientBackColor = New Renvaren.Controls.DetailView.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Silver, Renvaren.Controls.DetailView.FillDirection.TopToBottom)
        Me.DetailView1.GradientColor_erzwingen = False
        Me.DetailView1.Items.Add(Me.Item1)
        Me.DetailView1.Items.Add(Me.Item2)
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
        Me.Item1.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item1.Label = "Hilfe"
        Me.Item1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Item1.LabelBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Item1.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Item1.Name = "Item1"
        Me.Item1.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        '
        'Item2
        '
        Me.Item2.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.None
        Me.Item2.LabelHeight = 2
        Me.Item2.Name = "Item2"
        Me.Item2.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Label
        Me.Item2.Text = "HINWEIS: kontextsensitive Hilfe über "
        Me.Item2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(0, 38)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(320, 163)
        Me.TreeView1.TabIndex = 15
        '
        'cmdAnzeigen
        '
        Me.cmdAnzeigen.BackColor = System.Drawing.Color.Silver
        Me.cmdAnzeigen.BorderColor = System.Drawing.Color.Black
        Me.cmdAnzeigen.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.RoundedCorner
        Me.cmdAnzeigen.Enabled = False
        Me.cmdAnzeigen.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdAnzeigen.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.cmdAnzeigen.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAnzeigen.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftToRight)
        Me.cmdAnzeigen.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdAnzeigen.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdAnzeigen.Location = New System.Drawing.Point(3, 206)
        Me.cmdAnzeigen.Name = "cmdAnzeigen"
        Me.cmdAnzeigen.Rechtsklick_möglich = False
        Me.cmdAnzeigen.Size = New System.Drawing.Size(201, 28)
        Me.cmdAnzeigen.StretchImage = True
        Me.cmdAnzeigen.TabIndex = 16
        Me.cmdAnzeigen.Text = "Hilfedatei anzeigen"
        Me.cmdAnzeigen.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'frmOnlinehilfe
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdAnzeigen)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.cmdSchließen)
        Me.Controls.Add(Me.DetailView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOnlinehilfe"
        Me.Text = "frmMesswerte_Editieren_Fehlerlog"
        CType(Me.cmdSchließen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAnzeigen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdSchließen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents cmdAnzeigen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item2 As Renvaren.Controls.DetailView.Item
End Class
