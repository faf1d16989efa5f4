' Declares the main form's controls and state fields, and builds the form in its constructor. In
' builds without NorbeTia8, the constructor first forces demo mode when a debugger is attached. It
' then creates the designer controls, rearranges many of them for a portrait screen, and scales
' the whole form. Finally it renames the form, enables key preview and hooks the current
' AppDomain's unhandled-exception event. Setze_Datenbanknamen lets callers replace the project
' file name stored in _Dateiname.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO
Imports MideVo_Controls.BorderForm
Imports MideVo_Controls
Imports CoordSys_support__NorbeTia_

Partial Public Class frmMain
    Inherits MideVo_Controls.Form

#Region "Steuerelemente"
    ''' <summary>
    ''' WithEvents fields are filled by InitializeComponent, which lets Handles clauses in the
    ''' class's other parts bind to these controls' events.
    ''' </summary>
    Friend WithEvents CtrlMenü1 As ctrlMenü
    Friend WithEvents BatteryLife1 As MideVo_Controls.BatteryLife_Prozent_MideVo
    Friend WithEvents cmdAuftragsnr_Abbrechen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents lbArbeitsdatei As System.Windows.Forms.Label
    Friend WithEvents tmrAkku_und_Speicher As System.Windows.Forms.Timer
    Friend WithEvents ImageList_Korrekturmodus As Renvaren.Controls.ImageListEx
    Friend WithEvents DetailView2 As DetailView_MideVo
    Friend WithEvents Item1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPunktanzahl As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemProjektname As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbAuftragsnr_Dateiname As System.Windows.Forms.ComboBox
    Friend WithEvents pnlProjektverwaltung As System.Windows.Forms.Panel
    Friend WithEvents ItemLST As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemHST As Renvaren.Controls.DetailView.Item
    Friend WithEvents ImageList_Speichern_Titelleiste As System.Windows.Forms.ImageList
    Friend WithEvents tmrDemo As System.Windows.Forms.Timer
    Friend WithEvents tmrGeo8_Austausch As System.Windows.Forms.Timer
    Friend WithEvents DetailView1 As DetailView_MideVo
    Friend WithEvents tmrSekündlich As System.Windows.Forms.Timer
    Friend WithEvents GridProjekte As Renvaren.Controls.SmartGrid.SmartGrid
    Friend WithEvents Column4 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Column5 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents Style2 As Renvaren.Controls.SmartGrid.Style
    Friend WithEvents HeaderTitel1 As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderTitel2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdProjekt_öffnen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdProjekt_neu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdProjekt_Info As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdProjekt_löschen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdSpeichern As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents itmArbeitsdatei As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdProjekt_umbenennen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdSchließen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Column1 As Renvaren.Controls.SmartGrid.Column
    Friend WithEvents ItemHST_Hochformat As Renvaren.Controls.DetailView.Item
    Friend WithEvents ImageList_Speichern_Titelleiste32 As System.Windows.Forms.ImageList
    Friend WithEvents ImageListGPS64 As System.Windows.Forms.ImageList
    Friend WithEvents cmdGPS_Position As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents VScrollBar1 As Renvaren.Controls.ScrollBar.VScrollBar
    Friend WithEvents ScrollBarButton1 As Renvaren.Controls.ScrollBar.ScrollBarButton
    Friend WithEvents ScrollBarThumb1 As Renvaren.Controls.ScrollBar.ScrollBarThumb
#End Region

#Region "Felder"
    Private _Dateiname As String = ""

#Region "Globales_Behandeln_unhandled_erros"
    ''' <summary>
    ''' Captured when the instance is created; this is the domain whose UnhandledException event the
    ''' constructor subscribes to.
    ''' </summary>
    Private _currentDomain As AppDomain = System.AppDomain.CurrentDomain
#End Region


    Private _Programminfo_OverlayForm_abgebrochen As Boolean = False   'Schummlig:-(

#Region "Akku- und Speicheranzeige"
    Private _Meldung_wenig_Akku_gezeigt As Boolean = False  'Schummlig:-(
    Private _Meldung_wenig_Akku_Prozent As Integer = 15
    Private _Meldung_wenig_freier_Speicher_MB_nächste_Warnung As Integer = 4
#End Region
#End Region


#Region "Auftragsnummer"
    Private _Auftragsnummern_Wahl_Zwingen As Boolean = False
    Private _Vorwahl_Dateiname As String = ""
    Private _Arbeitsdateimodus As Boolean = False  'Das ist die modus-status-variable!
    Private _Arbeitsdateiname As String = ""
#End Region


#Region "Projektverwaltung"
    Private _Projekt_ausgewählt_läuft As Boolean = False
    Private _Projektverwaltung_angezeigt_Datei As String = ""
#End Region
    ''' <summary>
    ''' Stores the argument as given, with no check, so an empty string or Nothing replaces the
    ''' previous name unchanged.
    ''' </summary>
    Public Sub Setze_Datenbanknamen(dn_Projekt As String)
        _Dateiname = dn_Projekt
    End Sub


#Region "GPS-Animation im Header"
    Private _GPS_Animation_ImageIndex As Integer = 1
#End Region


#Region "Export-Trigger"
    Private _Export_Request_Datei_wird_verarbeitet As Boolean = False
#End Region


#Region "Löschregel"
    Private _GridBerechnungsdateien_Multi_Löschmodus_aktiv As Boolean = False
#End Region


#Region "Berechnungsdaten/ Sortierung"
    ''' <summary>
    ''' Initial sort state: column number 2, ascending.
    ''' </summary>
    Private _Sortierung_nach_Spaltennr As Integer = 2
    Private _Sortierung_aufsteigend As Boolean = True
#End Region
    Public Sub New()

#Region "HACK 29-03-2022"

#If Not NorbeTia8 Then
        ' This only applies to builds without NorbeTia8. It runs before InitializeComponent, so
        ' everything built afterwards already sees the forced demo mode.
        If Debugger.IsAttached Then
            Globale_Objekte.Demomodus = Globale_Objekte.Demomodus_im_Debugger_erzwingen
        End If
#End If
#End Region

        ' This call is required by the designer.
        InitializeComponent()

#Region "Skalieren: 2103"

        ' This portrait layout runs before Funktionen.Skalieren, so the scaling call sees these
        ' sizes and positions rather than the designer's.
        If Funktionen.ist_Hochformat_Bildschirm Then
            ' The project buttons form a grid of 116-pixel-wide cells. They sit in two columns at
            ' x=2 and x=121, which leaves a 3-pixel gap after 2+116=118. The rows are at y=200,
            ' 240 and 280, spaced 40 apart.
            cmdProjekt_neu.Size = New Size(116, 29)
            cmdProjekt_neu.Location = New Point(2, 200)

            cmdProjekt_öffnen.Size = New Size(116, 29)
            cmdProjekt_öffnen.Location = New Point(121, 200)

            cmdProjekt_Info.Size = New Size(116, 29)
            cmdProjekt_Info.Location = New Point(2, 240)

            cmdProjekt_löschen.Size = New Size(116, 29)
            cmdProjekt_löschen.Location = New Point(121, 240)

            cmdProjekt_umbenennen.Size = New Size(116, 29)
            cmdProjekt_umbenennen.Location = New Point(2, 280)


            ' cmdSpeichern takes the same cell (2,280) as cmdProjekt_umbenennen. Likewise
            ' cmdSchließen and cmdAuftragsnr_Abbrechen below both occupy (121,280).
            cmdSpeichern.Size = New Size(116, 29)
            cmdSpeichern.Location = New Point(2, 280)

            cmdSchließen.Size = New Size(116, 29)
            cmdSchließen.Location = New Point(121, 280)

            cmdAuftragsnr_Abbrechen.Size = New Size(116, 29)
            cmdAuftragsnr_Abbrechen.Location = New Point(121, 280)

            HeaderTitel1.ItemWidth = 150
            lbArbeitsdatei.Size = New Size(240, 26)
            ' Relative change: it adds 30 to whatever label height the designer set.
            itmArbeitsdatei.LabelHeight += 30
            cmbAuftragsnr_Dateiname.Location = New Point(10, 150)

            HeaderTitel2.Label = "0 von 0"

            GridProjekte.Size = New Size(235, 170)
            GridProjekte.Location = New Point(2, 23)

            Item1.Height += 68
            ' This is the battery's base position. The two lines further down enlarge it by 5 in
            ' each direction and shift it 5 up and left, ending at (195,293) with its bottom-right
            ' corner unchanged.
            BatteryLife1.Location = New Point(200, 298)

            ItemPunktanzahl.ItemWidth = 240

            ItemProjektname.ItemWidth = 240

            ItemLST.ItemWidth = 80

            ItemHST_Hochformat.ItemWidth = 80

            ' ItemHST is hidden and replaced by ItemHST_Hochformat. ItemLST starts a new line, and
            ' the replacement stays on that same line, so the two 80-wide items sit side by side.
            ItemHST.Visible = False
            ItemLST.NewLine = True
            ItemHST_Hochformat.Visible = True
            ItemHST_Hochformat.NewLine = False
            BatteryLife1.Size = New Size(BatteryLife1.Size.Width + 5, BatteryLife1.Size.Height + 5)
            BatteryLife1.Location = New Point(BatteryLife1.Location.X - 5, BatteryLife1.Location.Y - 5)

            cmdGPS_Position.Size = New Size(cmdGPS_Position.Size.Width + 5, cmdGPS_Position.Size.Height + 5)
            ' Places the GPS button left of the battery with a 5-pixel gap and aligns their top
            ' edges. It reads the battery's already-adjusted location, so it must follow those
            ' lines. For example, a 37-pixel-wide button lands at x = 195 - 37 - 5 = 153.
            cmdGPS_Position.Location = New Point(BatteryLife1.Location.X - cmdGPS_Position.Width - 5, BatteryLife1.Location.Y)
        End If

        Funktionen.Skalieren(Me, 0, 0)
#End Region

        ' Set after InitializeComponent, so it overrides any name the designer assigned.
        Me.Name = "NorbeTia"
        ' Each constructed frmMain adds its own subscription to the same AppDomain event.
        AddHandler _currentDomain.UnhandledException, AddressOf GLOBALERRORHANDLER
        ' With KeyPreview on, the form receives key events before the focused control does.
        Me.KeyPreview = True
    End Sub

    Private Sub GLOBALERRORHANDLER(ByVal sender As Object, ByVal args As UnhandledExceptionEventArgs)
        ' ExceptionObject is typed Object, so it is cast to Exception and shown with a fixed
        ' German caption through Funktionen.Fehlerdialog.
        Funktionen.Fehlerdialog(CType(args.ExceptionObject, Exception), "Unbehandelter Fehler aufgetreten!")
    End Sub

End Class
