<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlGpsSkyPlot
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdSatellitenanzeige = New MideVo_Controls.ImageButton_MideVo()
        CType(Me.cmdSatellitenanzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(320, 200)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'cmdSatellitenanzeige
        '
        Me.cmdSatellitenanzeige.BackColor = System.Drawing.Color.Silver
        Me.cmdSatellitenanzeige.BorderColor = System.Drawing.Color.Black
        Me.cmdSatellitenanzeige.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.[Single]
        Me.cmdSatellitenanzeige.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdSatellitenanzeige.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdSatellitenanzeige.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdSatellitenanzeige.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopToBottom)
        Me.cmdSatellitenanzeige.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.BottomToTop)
        Me.cmdSatellitenanzeige.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdSatellitenanzeige.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleRight
        Me.cmdSatellitenanzeige.Location = New System.Drawing.Point(5, 160)
        Me.cmdSatellitenanzeige.MaxStretchImageSize = New System.Drawing.Size(20, 20)
        Me.cmdSatellitenanzeige.Name = "cmdSatellitenanzeige"
        Me.cmdSatellitenanzeige.Rechtsklick_möglich = False
        Me.cmdSatellitenanzeige.Size = New System.Drawing.Size(116, 32)
        Me.cmdSatellitenanzeige.StretchImage = True
        Me.cmdSatellitenanzeige.TabIndex = 75
        Me.cmdSatellitenanzeige.Text = "benutzte anzeigen"
        Me.cmdSatellitenanzeige.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'ctrlGpsSkyPlot
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.cmdSatellitenanzeige)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "ctrlGpsSkyPlot"
        Me.Size = New System.Drawing.Size(320, 200)
        CType(Me.cmdSatellitenanzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdSatellitenanzeige As MideVo_Controls.ImageButton_MideVo
End Class
