<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlLibelle_mit_Werten
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbTitel1 = New System.Windows.Forms.Label
        Me.lbLängs = New System.Windows.Forms.Label
        Me.lbQuer = New System.Windows.Forms.Label
        Me.lbTitel2 = New System.Windows.Forms.Label
        Me.CtrlLibelle1 = New GEO_mobile.ctrlLibelle
        Me.cmdLaserlot = New MideVo_Controls.ImageButton_MideVo()
        CType(Me.cmdLaserlot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbTitel1
        '
        Me.lbTitel1.Location = New System.Drawing.Point(3, 12)
        Me.lbTitel1.Name = "lbTitel1"
        Me.lbTitel1.Size = New System.Drawing.Size(48, 20)
        Me.lbTitel1.Text = "Längs:"
        '
        'lbLängs
        '
        Me.lbLängs.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbLängs.Location = New System.Drawing.Point(57, 12)
        Me.lbLängs.Name = "lbLängs"
        Me.lbLängs.Size = New System.Drawing.Size(67, 20)
        Me.lbLängs.Text = "-"
        '
        'lbQuer
        '
        Me.lbQuer.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbQuer.Location = New System.Drawing.Point(57, 32)
        Me.lbQuer.Name = "lbQuer"
        Me.lbQuer.Size = New System.Drawing.Size(67, 20)
        Me.lbQuer.Text = "-"
        '
        'lbTitel2
        '
        Me.lbTitel2.Location = New System.Drawing.Point(3, 32)
        Me.lbTitel2.Name = "lbTitel2"
        Me.lbTitel2.Size = New System.Drawing.Size(48, 20)
        Me.lbTitel2.Text = "Quer:"
        '
        'CtrlLibelle1
        '
        Me.CtrlLibelle1.Location = New System.Drawing.Point(130, 0)
        Me.CtrlLibelle1.Name = "CtrlLibelle1"
        Me.CtrlLibelle1.Size = New System.Drawing.Size(140, 130)
        Me.CtrlLibelle1.TabIndex = 0
        '
        'cmdLaserlot
        '
        Me.cmdLaserlot.BackColor = System.Drawing.Color.Silver
        Me.cmdLaserlot.BorderColor = System.Drawing.Color.Black
        Me.cmdLaserlot.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.FlatStyle
        Me.cmdLaserlot.FocusedBackColor = System.Drawing.Color.Orange
        Me.cmdLaserlot.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdLaserlot.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.WhiteSmoke, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.DimGray, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopDown)
        Me.cmdLaserlot.GradientColorsFocused = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.LeftRight)
        Me.cmdLaserlot.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.Gainsboro, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.Black, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.TopDown)
        Me.cmdLaserlot.Image_aus_Enum = MideVo_Controls.ImageButton_MideVo.Image_Enum.nicht_festgelegt
        Me.cmdLaserlot.ImageAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
        Me.cmdLaserlot.Location = New System.Drawing.Point(3, 55)
        Me.cmdLaserlot.MaxStretchImageSize = New System.Drawing.Size(20, 20)
        Me.cmdLaserlot.Name = "cmdLaserlot"
        Me.cmdLaserlot.Rechtsklick_möglich = False
        Me.cmdLaserlot.Size = New System.Drawing.Size(121, 32)
        Me.cmdLaserlot.StretchImage = True
        Me.cmdLaserlot.TabIndex = 76
        Me.cmdLaserlot.Text = "Laserlot an"
        Me.cmdLaserlot.VistaButtonInflate = New System.Drawing.Size(-1, -1)
        '
        'ctrlLibelle_mit_Werten
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.cmdLaserlot)
        Me.Controls.Add(Me.lbQuer)
        Me.Controls.Add(Me.lbTitel2)
        Me.Controls.Add(Me.lbLängs)
        Me.Controls.Add(Me.lbTitel1)
        Me.Controls.Add(Me.CtrlLibelle1)
        Me.Name = "ctrlLibelle_mit_Werten"
        Me.Size = New System.Drawing.Size(270, 130)
        CType(Me.cmdLaserlot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtrlLibelle1 As GEO_mobile.ctrlLibelle
    Friend WithEvents lbTitel1 As System.Windows.Forms.Label
    Friend WithEvents lbLängs As System.Windows.Forms.Label
    Friend WithEvents lbQuer As System.Windows.Forms.Label
    Friend WithEvents lbTitel2 As System.Windows.Forms.Label
    Friend WithEvents cmdLaserlot As MideVo_Controls.ImageButton_MideVo

End Class
