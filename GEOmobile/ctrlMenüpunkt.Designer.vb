<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlMenüpunkt
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdMenüpunkt = New Renvaren.Controls.OutlookControls.ImageButton()
        CType(Me.cmdMenüpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdMenüpunkt
        '
        Me.cmdMenüpunkt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdMenüpunkt.BackColor = System.Drawing.Color.White
        Me.cmdMenüpunkt.BorderColor = System.Drawing.Color.Black
        Me.cmdMenüpunkt.BorderCornerSize = 1
        Me.cmdMenüpunkt.BorderSize = 2
        Me.cmdMenüpunkt.BorderStyle = Renvaren.Controls.RenvarenBorderStyle.Rounded
        Me.cmdMenüpunkt.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.GradientText
        Me.cmdMenüpunkt.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdMenüpunkt.FocusedBackColor = System.Drawing.Color.White
        Me.cmdMenüpunkt.FocusedBorderColor = System.Drawing.Color.DarkOrange
        Me.cmdMenüpunkt.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMenüpunkt.GradientColors = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.LightGray, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.White, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToTop)
        Me.cmdMenüpunkt.GradientColorsPressed = New Renvaren.Controls.OutlookControls.GradientColor(System.Drawing.Color.DarkOrange, System.Drawing.Color.Transparent, System.Drawing.Color.Transparent, System.Drawing.Color.White, 50, 50, Renvaren.Controls.OutlookControls.FillDirection.ToTop)
        Me.cmdMenüpunkt.Location = New System.Drawing.Point(5, 5)
        Me.cmdMenüpunkt.Name = "cmdMenüpunkt"
        Me.cmdMenüpunkt.PressedBackColor = System.Drawing.Color.Orange
        Me.cmdMenüpunkt.PressedBorderColor = System.Drawing.Color.DarkOrange
        Me.cmdMenüpunkt.Size = New System.Drawing.Size(310, 170)
        Me.cmdMenüpunkt.StretchImage = True
        Me.cmdMenüpunkt.TabIndex = 0
        Me.cmdMenüpunkt.Text = "Menüpunkt"
        Me.cmdMenüpunkt.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.RightCenter
        Me.cmdMenüpunkt.VistaButtonInflate = New System.Drawing.Size(0, 0)
        Me.cmdMenüpunkt.WordWrap = True
        '
        'ctrlMenüpunkt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.cmdMenüpunkt)
        Me.DoubleBuffered = True
        Me.Name = "ctrlMenüpunkt"
        Me.Size = New System.Drawing.Size(320, 180)
        CType(Me.cmdMenüpunkt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdMenüpunkt As Renvaren.Controls.OutlookControls.ImageButton

End Class
