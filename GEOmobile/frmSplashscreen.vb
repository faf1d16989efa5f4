''' <summary>
''' Shows a top-most splash window with the version number, logo, progress bar and info text. The
''' constructor first changes the layout for portrait screens, then scales the form from a 320x240
''' base, centers the logo and places the window over the MDI parent if that form exists.
''' PerformStep is called repeatedly during loading to update the text and progress.
''' </summary>
Public Class frmSplashscreen
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        lbVersion.Text = "Version " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString
        ' These fixed changes are made before Skalieren, so they are scaled together with the rest
        ' of the form.
        If Funktionen.ist_Hochformat_Bildschirm Then
            ItemPicture_MideVo1.XY_Position_auf_Detailview = New Rectangle(0, 40, 240, 72)
            Item1.Height += 20
            ProgressBar1.Size = New Size(220, 36)
            ProgressBar1.Location = New Point(10, ProgressBar1.Location.Y + 20)
            Item2.Height += 60
            lbVersion.TextAlign = HorizontalAlignment.Center
        End If

        Me.ShowInTaskbar = False
        Me.TopMost = True

        ItemPicture_MideVo1.Image = My.Resources.NorbeTia_Logo

        ' The factors are relative to a 320x240 layout, so a 640x480 screen doubles every size and
        ' position.
        Funktionen.Skalieren(Me, Funktionen.Bildschirm_width / 320, Funktionen.Bildschirm_height / 240)

        'Bild zentrieren
        Dim Skalierung_Bild As Double = ItemPicture_MideVo1.XY_Position_auf_Detailview.Height / ItemPicture_MideVo1.Image.Height
        Dim Width As Integer = CInt(ItemPicture_MideVo1.Image.Width * Skalierung_Bild)
        ItemPicture_MideVo1.XY_Position_auf_Detailview = New Rectangle(CInt(Me.Width / 2 - Width / 2), ItemPicture_MideVo1.XY_Position_auf_Detailview.Y, Width, ItemPicture_MideVo1.XY_Position_auf_Detailview.Height)
        Me.StartPosition = FormStartPosition.Manual
        ' Needs myMDIParentform to exist already, so Skalierung_initialisieren must run first. GalriZo
        ' shows this splash without GEO mobile's main window.
        If Globale_Objekte.myMDIParentform IsNot Nothing Then Me.Location = Globale_Objekte.myMDIParentform.Location
    End Sub

    Public Sub PerformStep(Text As String, value As Integer, Optional DoEvents As Boolean = True)
        lbInfo.Text = Text
        ' A value above Maximum leaves the bar unchanged, but the text is still updated.
        If value <= ProgressBar1.Maximum Then
            ProgressBar1.Value = value
        End If
        ' Update repaints the form at once. DoEvents also handles pending messages, so the splash
        ' stays responsive while the caller works on the UI thread.
        Me.Update()
        If DoEvents Then
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub
End Class
