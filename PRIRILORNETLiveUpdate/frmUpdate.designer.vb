<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdate
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdate))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblDatei = New System.Windows.Forms.Label()
        Me.lblIxritra = New System.Windows.Forms.Label()
        Me.lblLiveUpdate = New System.Windows.Forms.Label()
        Me.lblProgrammname = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 185)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(262, 12)
        Me.ProgressBar1.TabIndex = 16
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Location = New System.Drawing.Point(15, 128)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(262, 27)
        Me.lblInfo.TabIndex = 15
        Me.lblInfo.Text = "..."
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDatei
        '
        Me.lblDatei.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDatei.BackColor = System.Drawing.Color.Transparent
        Me.lblDatei.Location = New System.Drawing.Point(15, 201)
        Me.lblDatei.Name = "lblDatei"
        Me.lblDatei.Size = New System.Drawing.Size(262, 15)
        Me.lblDatei.TabIndex = 10
        Me.lblDatei.Text = "..."
        Me.lblDatei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIxritra
        '
        Me.lblIxritra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIxritra.BackColor = System.Drawing.Color.Transparent
        Me.lblIxritra.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIxritra.Location = New System.Drawing.Point(12, 168)
        Me.lblIxritra.Name = "lblIxritra"
        Me.lblIxritra.Size = New System.Drawing.Size(265, 12)
        Me.lblIxritra.TabIndex = 14
        Me.lblIxritra.Text = "© 2010 Ixritra Vermessungssysteme GmbH"
        '
        'lblLiveUpdate
        '
        Me.lblLiveUpdate.AutoSize = True
        Me.lblLiveUpdate.BackColor = System.Drawing.Color.Transparent
        Me.lblLiveUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLiveUpdate.Location = New System.Drawing.Point(89, 67)
        Me.lblLiveUpdate.Name = "lblLiveUpdate"
        Me.lblLiveUpdate.Size = New System.Drawing.Size(127, 25)
        Me.lblLiveUpdate.TabIndex = 13
        Me.lblLiveUpdate.Text = "Live Update"
        '
        'lblProgrammname
        '
        Me.lblProgrammname.AutoSize = True
        Me.lblProgrammname.BackColor = System.Drawing.Color.Transparent
        Me.lblProgrammname.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgrammname.Location = New System.Drawing.Point(89, 38)
        Me.lblProgrammname.Name = "lblProgrammname"
        Me.lblProgrammname.Size = New System.Drawing.Size(129, 29)
        Me.lblProgrammname.TabIndex = 11
        Me.lblProgrammname.Text = "Pririlor.net"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.Update_2
        Me.PictureBox1.Location = New System.Drawing.Point(15, 38)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(75, 79)
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'frmUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.bg_2
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(292, 227)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblDatei)
        Me.Controls.Add(Me.lblIxritra)
        Me.Controls.Add(Me.lblLiveUpdate)
        Me.Controls.Add(Me.lblProgrammname)
        Me.Controls.Add(Me.PictureBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Update wird geladen - Bitte warten"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(204, Byte), Integer))
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblDatei As System.Windows.Forms.Label
    Friend WithEvents lblIxritra As System.Windows.Forms.Label
    Friend WithEvents lblLiveUpdate As System.Windows.Forms.Label
    Friend WithEvents lblProgrammname As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
