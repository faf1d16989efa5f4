<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlInputbox_Liste_Einzeleingabe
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
        Me.TextBox1 = New MideVo_Controls.Textbox_MideVo()
        Me.TransparentLabel1 = New Renvaren.Controls.CommonControls.TransparentLabel()
        CType(Me.TransparentLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Beschreibung_OnScreen_Tastatur = ""
        Me.TextBox1.DecimalPlaces = 0
        Me.TextBox1.Disto_unterstützt = True
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular)
        Me.TextBox1.ist_numerisch = False
        Me.TextBox1.Location = New System.Drawing.Point(130, 2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(137, 23)
        Me.TextBox1.TabIndex = 66
        '
        'TransparentLabel1
        '
        Me.TransparentLabel1.AutoSize = False
        Me.TransparentLabel1.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular)
        Me.TransparentLabel1.Location = New System.Drawing.Point(3, 2)
        Me.TransparentLabel1.Name = "TransparentLabel1"
        Me.TransparentLabel1.Size = New System.Drawing.Size(121, 23)
        Me.TransparentLabel1.Text = "Beschriftung:"
        Me.TransparentLabel1.TextAlignment = Renvaren.Controls.CommonControls.Alignment.MiddleRight
        '
        'ctrlInputbox_Liste_Einzeleingabe
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TransparentLabel1)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "ctrlInputbox_Liste_Einzeleingabe"
        Me.Size = New System.Drawing.Size(270, 25)
        CType(Me.TransparentLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBox1 As MideVo_Controls.Textbox_MideVo
    Friend WithEvents TransparentLabel1 As Renvaren.Controls.CommonControls.TransparentLabel

End Class
