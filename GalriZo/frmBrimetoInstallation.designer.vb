<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBrimetoInstallation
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBrimetoInstallation))
        Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.uiPanel0 = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanel0Container = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.cmdSchließen = New Janus.Windows.EditControls.UIButton
        Me.cmdLizenzDownload = New Janus.Windows.EditControls.UIButton
        Me.cmdLizenzAnfordern = New Janus.Windows.EditControls.UIButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdBrimetoSDKInstallierenTABLET = New Janus.Windows.EditControls.UIButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanel0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanel0.SuspendLayout()
        Me.uiPanel0Container.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OfficeFormAdorner1
        '
        Me.OfficeFormAdorner1.ApplicationName = "Brimeto TPSDK"
        Me.OfficeFormAdorner1.DocumentName = "Installation"
        Me.OfficeFormAdorner1.EnableGlassEffect = False
        Me.OfficeFormAdorner1.Form = Me
        Me.OfficeFormAdorner1.OfficeColorScheme = Janus.Windows.Ribbon.OfficeColorScheme.Black
        Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2007
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'uiPanel0
        '
        Me.uiPanel0.Id = New System.Guid("ede73e68-a773-4dff-8750-4e4fbe3b55a4")
        Me.UiPanelManager1.Panels.Add(Me.uiPanel0)
        '
        'Design Time Panel Info:
        '
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("ede73e68-a773-4dff-8750-4e4fbe3b55a4"), Janus.Windows.UI.Dock.PanelDockStyle.Right, New System.Drawing.Size(406, 430), True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("ede73e68-a773-4dff-8750-4e4fbe3b55a4"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.EndPanelInfo()
        Me.uiPanel0.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanel0.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.Control
        Me.uiPanel0.InnerContainer = Me.uiPanel0Container
        Me.uiPanel0.Location = New System.Drawing.Point(3, 3)
        Me.uiPanel0.Name = "uiPanel0"
        Me.uiPanel0.Size = New System.Drawing.Size(406, 430)
        Me.uiPanel0.TabIndex = 4
        Me.uiPanel0.Text = "Panel 0"
        '
        'uiPanel0Container
        '
        Me.uiPanel0Container.Controls.Add(Me.TableLayoutPanel1)
        Me.uiPanel0Container.Location = New System.Drawing.Point(1, 1)
        Me.uiPanel0Container.Name = "uiPanel0Container"
        Me.uiPanel0Container.Size = New System.Drawing.Size(404, 428)
        Me.uiPanel0Container.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSchließen, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdLizenzDownload, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdLizenzAnfordern, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdBrimetoSDKInstallierenTABLET, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(8)
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(404, 428)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'cmdSchließen
        '
        Me.cmdSchließen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdSchließen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdSchließen.Image = CType(resources.GetObject("cmdSchließen.Image"), System.Drawing.Image)
        Me.cmdSchließen.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.cmdSchließen.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdSchließen.Location = New System.Drawing.Point(11, 363)
        Me.cmdSchließen.Name = "cmdSchließen"
        Me.cmdSchließen.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdSchließen.Size = New System.Drawing.Size(382, 54)
        Me.cmdSchließen.TabIndex = 65
        Me.cmdSchließen.Text = "Fenster schließen"
        Me.cmdSchließen.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdLizenzDownload
        '
        Me.cmdLizenzDownload.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdLizenzDownload.Image = CType(resources.GetObject("cmdLizenzDownload.Image"), System.Drawing.Image)
        Me.cmdLizenzDownload.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.cmdLizenzDownload.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLizenzDownload.Location = New System.Drawing.Point(11, 241)
        Me.cmdLizenzDownload.Name = "cmdLizenzDownload"
        Me.cmdLizenzDownload.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdLizenzDownload.Size = New System.Drawing.Size(382, 54)
        Me.cmdLizenzDownload.TabIndex = 64
        Me.cmdLizenzDownload.Text = "TPSDK-Lizenz herunterladen"
        Me.ToolTip1.SetToolTip(Me.cmdLizenzDownload, "Lädt die aktuelle BRIMETO-Lizenzdatei für diesen Controller herunter.")
        Me.cmdLizenzDownload.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'cmdLizenzAnfordern
        '
        Me.cmdLizenzAnfordern.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdLizenzAnfordern.Image = CType(resources.GetObject("cmdLizenzAnfordern.Image"), System.Drawing.Image)
        Me.cmdLizenzAnfordern.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.cmdLizenzAnfordern.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLizenzAnfordern.Location = New System.Drawing.Point(11, 171)
        Me.cmdLizenzAnfordern.Name = "cmdLizenzAnfordern"
        Me.cmdLizenzAnfordern.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdLizenzAnfordern.Size = New System.Drawing.Size(382, 54)
        Me.cmdLizenzAnfordern.TabIndex = 63
        Me.cmdLizenzAnfordern.Text = "TPSDK-Lizenz für dieses Gerät anfordern"
        Me.ToolTip1.SetToolTip(Me.cmdLizenzAnfordern, "Das TPSDK muss einmalig für diesen Controller freigeschaltet werden:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Falls auf" & _
                " diesem Gerät noch keine TPSDK-Lizenz für NorbeTia vorliegt, k" & _
                "önnen Sie hiermit die Lizenzfreischaltung anfordern.")
        Me.cmdLizenzAnfordern.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(11, 152)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(382, 13)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Lizenz:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdBrimetoSDKInstallierenTABLET
        '
        Me.cmdBrimetoSDKInstallierenTABLET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdBrimetoSDKInstallierenTABLET.Image = CType(resources.GetObject("cmdBrimetoSDKInstallierenTABLET.Image"), System.Drawing.Image)
        Me.cmdBrimetoSDKInstallierenTABLET.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.cmdBrimetoSDKInstallierenTABLET.ImageSize = New System.Drawing.Size(48, 32)
        Me.cmdBrimetoSDKInstallierenTABLET.Location = New System.Drawing.Point(11, 30)
        Me.cmdBrimetoSDKInstallierenTABLET.Name = "cmdBrimetoSDKInstallierenTABLET"
        Me.cmdBrimetoSDKInstallierenTABLET.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.cmdBrimetoSDKInstallierenTABLET.Size = New System.Drawing.Size(382, 54)
        Me.cmdBrimetoSDKInstallierenTABLET.TabIndex = 61
        Me.cmdBrimetoSDKInstallierenTABLET.Text = "TPSDK  installieren"
        Me.ToolTip1.SetToolTip(Me.cmdBrimetoSDKInstallierenTABLET, "Installiert ggf. fehlende Komponenten des Brimeto SDKs (""Redistributables"")." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nur erforderlich, wenn Sie Brimeto-Hardware verwenden.")
        Me.cmdBrimetoSDKInstallierenTABLET.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 11)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(382, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Installation:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 1000
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'frmBrimetoInstallation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdSchließen
        Me.ClientSize = New System.Drawing.Size(412, 436)
        Me.Controls.Add(Me.uiPanel0)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBrimetoInstallation"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Brimeto TPSDK Installation"
        CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanel0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanel0.ResumeLayout(False)
        Me.uiPanel0Container.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
    Friend WithEvents uiPanel0 As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanel0Container As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdBrimetoSDKInstallierenTABLET As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdSchließen As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdLizenzDownload As Janus.Windows.EditControls.UIButton
    Friend WithEvents cmdLizenzAnfordern As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
