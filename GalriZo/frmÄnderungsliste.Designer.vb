<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmÄnderungsliste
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
    	Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmÄnderungsliste))
    	Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
    	Me.OfficeFormAdorner1 = New Janus.Windows.Ribbon.OfficeFormAdorner(Me.components)
    	Me.RibbonStatusBar1 = New Janus.Windows.Ribbon.RibbonStatusBar
    	Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
    	Me.uiPanel0 = New Janus.Windows.UI.Dock.UIPanel
    	Me.uiPanel0Container = New Janus.Windows.UI.Dock.UIPanelInnerContainer
    	CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).BeginInit()
    	CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    	CType(Me.uiPanel0, System.ComponentModel.ISupportInitialize).BeginInit()
    	Me.uiPanel0.SuspendLayout
    	Me.uiPanel0Container.SuspendLayout
    	Me.SuspendLayout
    	'
    	'WebBrowser1
    	'
    	Me.WebBrowser1.AllowNavigation = false
    	Me.WebBrowser1.AllowWebBrowserDrop = false
    	Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
    	Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
    	Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
    	Me.WebBrowser1.Name = "WebBrowser1"
    	Me.WebBrowser1.ScriptErrorsSuppressed = true
    	Me.WebBrowser1.Size = New System.Drawing.Size(976, 531)
    	Me.WebBrowser1.TabIndex = 0
    	Me.WebBrowser1.WebBrowserShortcutsEnabled = false
    	'
    	'OfficeFormAdorner1
    	'
    	Me.OfficeFormAdorner1.EnableGlassEffect = false
    	Me.OfficeFormAdorner1.Form = Me
    	Me.OfficeFormAdorner1.OfficeColorScheme = Janus.Windows.Ribbon.OfficeColorScheme.Black
    	Me.OfficeFormAdorner1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2010
    	'
    	'RibbonStatusBar1
    	'
    	Me.RibbonStatusBar1.Location = New System.Drawing.Point(0, 539)
    	Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
    	Me.RibbonStatusBar1.OfficeColorScheme = Janus.Windows.Ribbon.OfficeColorScheme.Custom
    	Me.RibbonStatusBar1.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(48,Byte),Integer), CType(CType(48,Byte),Integer), CType(CType(48,Byte),Integer))
    	Me.RibbonStatusBar1.Size = New System.Drawing.Size(984, 23)
    	Me.RibbonStatusBar1.SuperTipComponent.AutoPopDelay = 2000
    	Me.RibbonStatusBar1.SuperTipComponent.ImageList = Nothing
    	Me.RibbonStatusBar1.TabIndex = 1
    	Me.RibbonStatusBar1.Text = "RibbonStatusBar1"
    	Me.RibbonStatusBar1.VisualStyle = Janus.Windows.Ribbon.VisualStyle.Office2010
    	'
    	'UiPanelManager1
    	'
    	Me.UiPanelManager1.AllowAutoHideAnimation = false
    	Me.UiPanelManager1.AllowPanelDrag = false
    	Me.UiPanelManager1.AllowPanelDrop = false
    	Me.UiPanelManager1.AllowPanelResize = false
    	Me.UiPanelManager1.ContainerControl = Me
    	Me.UiPanelManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
    	Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2010
    	Me.uiPanel0.Id = New System.Guid("f125e582-ac72-412d-bf23-d4c0cf055117")
    	Me.UiPanelManager1.Panels.Add(Me.uiPanel0)
    	Me.UiPanelManager1.BeginPanelInfo
    	Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("f125e582-ac72-412d-bf23-d4c0cf055117"), Janus.Windows.UI.Dock.PanelDockStyle.Fill, New System.Drawing.Size(978, 533), true)
    	Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("f125e582-ac72-412d-bf23-d4c0cf055117"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), false)
    	Me.UiPanelManager1.EndPanelInfo
    	'
    	'uiPanel0
    	'
    	Me.uiPanel0.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
    	Me.uiPanel0.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseFormStyle
    	Me.uiPanel0.InnerContainer = Me.uiPanel0Container
    	Me.uiPanel0.Location = New System.Drawing.Point(3, 3)
    	Me.uiPanel0.Name = "uiPanel0"
    	Me.uiPanel0.Size = New System.Drawing.Size(978, 533)
    	Me.uiPanel0.TabIndex = 4
    	Me.uiPanel0.Text = "Panel 0"
    	'
    	'uiPanel0Container
    	'
    	Me.uiPanel0Container.Controls.Add(Me.WebBrowser1)
    	Me.uiPanel0Container.Location = New System.Drawing.Point(1, 1)
    	Me.uiPanel0Container.Name = "uiPanel0Container"
    	Me.uiPanel0Container.Size = New System.Drawing.Size(976, 531)
    	Me.uiPanel0Container.TabIndex = 0
    	'
    	'frmÄnderungsliste
    	'
    	Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
    	Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    	Me.ClientSize = New System.Drawing.Size(984, 562)
    	Me.Controls.Add(Me.uiPanel0)
    	Me.Controls.Add(Me.RibbonStatusBar1)
    	Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    	Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
    	Me.MinimumSize = New System.Drawing.Size(1000, 600)
    	Me.Name = "frmÄnderungsliste"
    	Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    	Me.Text = "NorbeTia - Änderungsliste"
    	CType(Me.OfficeFormAdorner1, System.ComponentModel.ISupportInitialize).EndInit()
    	CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
    	CType(Me.uiPanel0, System.ComponentModel.ISupportInitialize).EndInit()
    	Me.uiPanel0.ResumeLayout(false)
    	Me.uiPanel0Container.ResumeLayout(false)
    	Me.ResumeLayout(false)
    End Sub
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents OfficeFormAdorner1 As Janus.Windows.Ribbon.OfficeFormAdorner
    Friend WithEvents RibbonStatusBar1 As Janus.Windows.Ribbon.RibbonStatusBar
    Friend WithEvents uiPanel0 As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanel0Container As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
End Class
